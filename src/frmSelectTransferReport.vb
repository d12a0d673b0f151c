Public Class frmSelectTransferReport
    Inherits System.Windows.Forms.Form
End Class
