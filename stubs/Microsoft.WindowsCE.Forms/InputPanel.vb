' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the Pocket PC's on-screen keyboard, a device
' this machine doesn't have. Enabled can be set and read; nothing is shown.

Public Class InputPanel
    Inherits System.ComponentModel.Component

    Public Property Enabled() As Boolean
End Class
