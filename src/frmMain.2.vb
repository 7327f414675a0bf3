Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Form Controls"

#End Region

End Class
