''' <summary>The new trial account form that the login step opens; its link there is hidden.</summary>
Public Class frmNewAccount
    Inherits System.Windows.Forms.Form
End Class
