''' <summary>
''' The form of the message loop: once shown it creates and shows the main window, then stays
''' hidden until EndMyApp closes it. About shows it again with the registration key boxes.
''' </summary>
Public Class frmSplash

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The global is set before the main form loads, since its Load reaches it that way.</summary>
    Private Sub frmSplash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        formGPSMain = New frmGPSMain
        formGPSMain.Show()
        Hide()
    End Sub

    ''' <summary>Showing the key boxes shows the device serial number too.</summary>
    Private Sub GroupBox1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.VisibleChanged
        If GroupBox1.Visible Then MakeRandomSN()
    End Sub

    ''' <summary>
    ''' No key can be checked here, so every key is refused and nothing is unlocked or stored.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ShowMessage("The registration key is not valid.", 2)
        GroupBox1.Visible = False
        Label4.Visible = True
        Hide()
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X hides it and the main window goes on, as OK does. EndMyApp closes it once the
    ''' main window is gone.
    ''' </summary>
    Private Sub frmSplash_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If formGPSMain Is Nothing Then Return
        e.Cancel = True
        Hide()
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub
End Class
