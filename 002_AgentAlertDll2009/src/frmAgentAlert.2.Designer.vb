Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form

End Class
