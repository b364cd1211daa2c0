Public Class FrmNavalTask
    Inherits System.Windows.Forms.Form
End Class
