''' <summary>
''' Drives the utilities and About forms through their menu items and buttons, and checks the text
''' left in fields and dialogs. Run performs the clicks and answers the dialogs with the strings
''' passed after the action, in order, and its result is the list of dialog texts the assertions
''' compare. Ui reads control state afterwards. The forms come from App.Start in each constructor.
''' </summary>
Public Class UtilitiesAboutTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub UtilitiesConvertLatitudeAndLongitudeToTheJobZoneAndBack()
        NewJob("Utilities")
        Run(Sub()
                formGPSMain.MenuItem30.PerformClick()
                formUtilities.Button1.PerformClick()
                ' Unchecking cbDMS makes the latitude and longitude boxes take decimal degrees, so
                ' 45.5 is read as a plain number, not as a degrees-minutes-seconds string.
                formUtilities.cbDMS.Checked = False
                formUtilities.tLat.Text = "45.5"
                formUtilities.tLong.Text = "111.5"
                formUtilities.Button3.PerformClick()
            End Sub)
        ' The expected northing, easting, convergence and scale factor pin the converted values to
        ' the exact digits the form prints, so a change to rounding or to the job zone breaks
        ' them.
        Assert.Equal({"5038618.077", "460936.608", "-0.35662972", "0.99961876"}, Ui(Function() {formUtilities.tNorth.Text, formUtilities.tEast.Text, formUtilities.tConverge.Text, formUtilities.tScale.Text}))
        Run(Sub()
                formUtilities.oSPC.Checked = True
                formUtilities.Button3.PerformClick()
                formUtilities.oLatLong.Checked = True
            End Sub)
        ' Converting the grid values back returns 45°30' and 111°30' only to within a few
        ' hundred-thousandths of a second, so the expected text carries that round-off (00.00001
        ' and 59.99998).
        Assert.Equal({" 45°30'00.00001""", "111°29'59.99998"""}, Ui(Function() {formUtilities.tLat.Text, formUtilities.tLong.Text}))

        ' Each tuple holds latitude, longitude and the one message expected; each case leaves
        ' exactly one field empty or unparsable.
        For Each test In {("", "111.5", "Enter a Latitude."), ("45.5", "", "Enter a Longitude."), ("abc", "111.5", "Invalid Latitude."), ("45.5", "x", "Invalid Longitude.")}
            Assert.Equal({test.Item3}, Run(Sub()
                                               formUtilities.tLat.Text = test.Item1
                                               formUtilities.tLong.Text = test.Item2
                                               formUtilities.Button3.PerformClick()
                                           End Sub, "OK"))
        Next
    End Sub

    <Fact>
    Public Sub TheDmsKeypadAndLoadDefaultsFillTheirFields()
        NewJob("Keypad")
        Run(Sub()
                formGPSMain.MenuItem30.PerformClick()
                formUtilities.Button1.PerformClick()
                formUtilities.cbDMS.Checked = True
                formUtilities.tLat.Focus()
            End Sub)
        ' With cbDMS checked, the keypad digits are read as degrees, minutes and seconds: 45° 30'
        ' 36" is 45 + 30/60 + 36/3600 = 45.51, and the keypad panel fDMSEntry is hidden again
        ' afterwards.
        Keypad("453036")
        Assert.Equal({"45.51", "False"}, Ui(Function() {formUtilities.tLat.Text, CStr(formUtilities.fDMSEntry.Visible)}))

        Run(Sub()
                ' QuadPath and the timer interval are first moved off their defaults so that
                ' Button5 restoring "/My Documents/Quads/" and 1000 can actually be observed.
                QuadPath = ""
                formGPS.GPSTimer.Interval = 5000
            End Sub)
        Assert.Equal({"Defaults loaded."}, Run(Sub() formUtilities.Button5.PerformClick(), "OK"))
        Assert.Equal({"/My Documents/Quads/", "1000"}, Ui(Function() {QuadPath, CStr(formGPS.GPSTimer.Interval)}))
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndRefusesARegistrationKey()
        ' The About item shows two prompts; answering Yes to the first leads to the serial-number
        ' notice, answered with OK, which opens the registration group on formSplash.
        Dim shown = Run(Sub() formGPSMain.MenuItem9.PerformClick(), "Yes", "OK")
        Assert.Equal("Pocket Quads(tm)" & vbCrLf & "Version 1.0.0.0" & vbCrLf & " (c) Copyright 2003,2005" & vbCrLf & "Qualalin J. Zalmeza" & vbCrLf & "Change Registration?", shown(0))
        ' The serial is eight characters from a set without 0 and O, so the pattern fixes only its
        ' format, not its value.
        Assert.Matches("^Your Device Serial Number is:\r\n[1-9A-NP-Z]{8}\r\nPurchase a key at\r\nwww.handango.com\r\nor enter your Trial Key.$", shown(1))
        Ui(Sub()
               Assert.True(formSplash.Visible AndAlso formSplash.GroupBox1.Visible)
               Assert.False(formSplash.Label4.Visible)
               Assert.Equal("", formSplash.TextBox1.Text)
           End Sub)
        Assert.Equal({"The registration key is not valid."}, Run(Sub()
                                                                     ' All four key boxes get the same text; the
                                                                     ' rejection hides both the splash and its
                                                                     ' registration group, as the following assertion
                                                                     ' checks.
                                                                     For Each tb As TextBox In {formSplash.TextBox1, formSplash.TextBox2, formSplash.TextBox3, formSplash.TextBox4}
                                                                         tb.Text = "ABCD"
                                                                     Next
                                                                     formSplash.Button1.PerformClick()
                                                                 End Sub, "OK"))
        Assert.False(Ui(Function() formSplash.Visible OrElse formSplash.GroupBox1.Visible))
        Assert.True(Ui(Function() formGPSMain.Visible))
        ' Answering No stops after the first prompt, so only one dialog text comes back and the
        ' splash stays hidden.
        Assert.Equal(1, Run(Sub() formGPSMain.MenuItem9.PerformClick(), "No").Count)
        Assert.False(Ui(Function() formSplash.Visible))

        Run(Sub() formGPSMain.MenuItem9.PerformClick(), "Yes", "OK")
        ' Sending &H10, the Windows WM_CLOSE message, straight to the splash's window procedure
        ' must hide it without ending the application or hiding the main window.
        Run(Sub() WndProc(formSplash, Message.Create(formSplash.Handle, &H10, IntPtr.Zero, IntPtr.Zero)))
        Assert.True(App.Running)
        Assert.True(Ui(Function() formGPSMain.Visible AndAlso Not formSplash.Visible))
    End Sub
End Class
