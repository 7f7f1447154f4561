Public Class frmPreview
End Class
