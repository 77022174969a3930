Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnExpHistry As System.Windows.Forms.Button
    Friend WithEvents btnExpResult As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTResultExp As System.Windows.Forms.MenuItem

End Class
