''' <summary>
''' Feeds hand-built NMEA sentences to the GPS form's parser and checks what reaches the GPS window,
''' the satellite view and the map. Starting GPS with the shipped licence key must fail with a
''' message and leave the port closed. The fix test reads one GGA, GSA, RMC and GSV burst, waits
''' until the map follows it, opens the satellite view and then stops GPS with MenuItem25.
''' </summary>
Public Class GpsTests
    Public Sub New()
        App.Start()
    End Sub

    ''' <summary>An NMEA sentence with its checksum.</summary>
    Private Function Nmea(ByVal sBody As String) As String
        ' The checksum is the XOR of every character between $ and *, written as two hex digits.
        ' For the body "AB", 0x41 Xor 0x42 = 0x03, which gives "$AB*03" and a CR/LF.
        Dim iSum As Integer
        For Each c As Char In sBody
            iSum = iSum Xor AscW(c)
        Next
        Return "$" & sBody & "*" & iSum.ToString("X2") & vbCrLf
    End Function

    <Fact>
    Public Sub StartGpsShowsTheLicenceMessageAndOpensNoPort()
        Dim shown = Run(Sub() formGPSMain.MenuItem25.PerformClick(), "OK")
        Threading.Thread.Sleep(300)
        Assert.Equal({"The GPS licence key ""YOUR-LICENSE-KEY"" is not valid."}, shown)
        Assert.Equal("Start GPS", Ui(Function() formGPSMain.MenuItem25.Text))
        Assert.False(Ui(Function() formGPS.objParser.PortEnabled))
        Assert.False(gConnecting)
    End Sub

    <Fact>
    Public Sub NmeaFixesReachTheGpsWindowAndTheMap()
        NewJob("Gps")
        MakeQuad()
        Run(Sub()
                CurrentQuad = ""
                formGPSMain.MenuItem26.PerformClick()
            End Sub)
        Dim sFix As String = Nmea("GPGGA,120000.00,4533.0000,N,11133.6000,W,1,08,1.0,1500.0,M,0.0,M,,") &
            Nmea("GPGSA,A,3,05,07,,,,,,,,,,,2.0,1.0,1.5") &
            Nmea("GPRMC,120000.00,A,4533.0000,N,11133.6000,W,10.0,90.0,151226,12.5,E,A") &
            Nmea("GPGSV,1,1,02,05,45,090,40,07,30,180,00")
        Run(Sub() formGPS.objParser.ReadNmea(sFix))
        Wait(Function()
                 ' While gDisplayGPS is set, the same burst is fed again on each poll until the
                 ' map has loaded the quad and slice 4 and placed the cursor.
                 If gDisplayGPS Then Run(Sub() formGPS.objParser.ReadNmea(sFix))
                 Return Ui(Function() CurrentQuad = "O45111E5" AndAlso ImageIndex = 4 AndAlso sprX.X = 16 AndAlso sprX.Y = 133)
             End Function)
        Ui(Sub()
               Assert.Equal("Stop GPS", formGPSMain.MenuItem25.Text)
               ' 4533.0000 N is 45° 33.0', and 11133.6000 W is 111° 33.6', which is 33'36". West
               ' is shown negative. These are the same 45.55, -111.56 used by the entry tests.
               Assert.Equal(" 45°33'00.00000""", formGPS.txtLatitude.Text)
               Assert.Equal("-111°33'36.00000""", formGPS.txtLongitude.Text)
               Assert.Equal("5044203.880", formGPS.txtNorthing.Text)
               Assert.Equal("456287.745", formGPS.txtEasting.Text)
               Assert.Equal("5044203.880", formGPS.tImageN.Text)
               Assert.Equal(Color.Green, formGPS.PB1.BackColor)
               Assert.Equal("1500.000", formGPS.tGeoidZ.Text)
               ' The RMC speed of 10.0 knots shows as 10 × 1.852 = 18.52, rounded to one place.
               Assert.Equal("18.5", formGPS.txtSpeed.Text)
               Assert.Equal("90", formGPS.txtHeading.Text)
               ' Satellite 07 reports an SNR of 00, so only satellite 05 counts and only the first
               ' sprite is active.
               Assert.Equal(1, MaxSats)
               Dim sat As DaltaDex.ASprite.Sprite = CType(formViewSats.Game1.Sprites(1), DaltaDex.ASprite.Sprite)
               Assert.True(sat.IsActive)
               ' Satellite 05 is at elevation 45 and azimuth 090, so it sits 45 pixels east of the
               ' display centre, less 7 on each axis.
               Assert.Equal({CInt(SatDisplayCenterX) + 45 - 7, CInt(SatDisplayCenterY) - 7}, {sat.X, sat.Y})
               Assert.False(CType(formViewSats.Game1.Sprites(2), DaltaDex.ASprite.Sprite).IsActive)
               Assert.Equal("1 Sats.", formViewSats.LSats.Text)
           End Sub)
        Run(Sub() formGPSMain.MenuItem27.PerformClick())
        Assert.True(Ui(Function() formViewSats.Visible))
        Run(Sub()
                formViewSats.Hide()
                formGPSMain.MenuItem25.PerformClick()
            End Sub)
        Assert.Equal({"Start GPS", "GPS Off"}, Ui(Function() {formGPSMain.MenuItem25.Text, formGPS.lComStatus.Text}))
        Assert.False(FlashOverride)
    End Sub
End Class
