Partial Public Class frmConfigurazione
    Inherits System.Windows.Forms.Form

End Class
