' Stand-in for the outside control library MyXPButton (a styled button); no registry serves it.
' A WinForms Button carrying the designer's extra properties, drawn as a plain button.
Namespace MyXPButton
    Public Class emunType
        Public Enum BtnShape
            Rectangle
        End Enum

        Public Enum XPStyle
            [Default]
            UseColor
            XPStyleStandard
        End Enum
    End Class

    Public Class MyXPButton
        Inherits Button

        Public Property AdjustImageLocation As Point
        Public Property BtnShape As emunType.BtnShape
        Public Property BtnStyle As emunType.XPStyle
        Public Property ButtonColorA As Color
        Public Property ButtonColorB As Color
    End Class
End Namespace
