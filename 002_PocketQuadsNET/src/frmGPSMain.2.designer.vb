Partial Class frmGPSMain
    Inherits System.Windows.Forms.Form

End Class
