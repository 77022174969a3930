Public Class frmUsrRegist
    Inherits System.Windows.Forms.Form
End Class
