' Stand-in for the outside library NotifyIconEx (a tray icon with balloon tips); no registry
' serves it. Only the members the program calls, handed on to the WinForms NotifyIcon.
Namespace NotifyIconEx
    ''' <summary>
    ''' Passes every property to an inner WinForms NotifyIcon, shows balloons by casting the flags
    ''' to ToolTipIcon, whose numbers match, and raises DoubleClick with itself as sender when the
    ''' inner icon is double-clicked.
    ''' </summary>
    Public Class NotifyIconEx
        Public Enum NotifyInfoFlags
            None = 0
            Info = 1
            Warning = 2
            [Error] = 3
            NIIF_INFO = Info
        End Enum

        Private WithEvents _icon As New NotifyIcon()
        Public Event DoubleClick As EventHandler

        Public Property Icon As Icon
            Get
                Return _icon.Icon
            End Get
            Set(value As Icon)
                _icon.Icon = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _icon.Visible
            End Get
            Set(value As Boolean)
                _icon.Visible = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return _icon.Text
            End Get
            Set(value As String)
                _icon.Text = value
            End Set
        End Property

        Public Property ContextMenu As ContextMenu
            Get
                Return _icon.ContextMenu
            End Get
            Set(value As ContextMenu)
                _icon.ContextMenu = value
            End Set
        End Property

        Public Sub ShowBalloon(title As String, text As String, flags As NotifyInfoFlags, timeout As Integer)
            _icon.ShowBalloonTip(timeout, title, text, CType(flags, ToolTipIcon))
        End Sub

        Private Sub _icon_DoubleClick(sender As Object, e As EventArgs) Handles _icon.DoubleClick
            RaiseEvent DoubleClick(Me, e)
        End Sub
    End Class
End Namespace
