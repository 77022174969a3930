Public Class frmMakeTestWiz
    Inherits System.Windows.Forms.Form
End Class
