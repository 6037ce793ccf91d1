Imports Pocket_Quads.NET.Calcs
Module modSATS

    Public Sub ChangeSAT(ByVal SatNum As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal bOnOff As Boolean)

        'Called When we need to Turn on or off a sat

        'Changes a Sat on the screen
        Dim os As DaltaDex.ASprite.Sprite
        os = formViewSats.Game1.Sprites.Item(SatNum)

        With os
            If bOnOff = False Then
                .IsActive = False
            Else
                .IsActive = True
            End If
            .X = X
            .Y = Y

        End With
        ' Shows MaxSats, not SatNum, so every call rewrites the total count.
        formViewSats.LSats.Text = CStr(MaxSats) & " Sats."


    End Sub

    Public Sub AllSatsOff()

        For X As Integer = 1 To 50
            ChangeSAT(X, 0, 0, False)
        Next

    End Sub

    Public Sub ShowSats(ByVal iSat As Integer)

        'Plots the satellites depending on the passed in array num

        Dim Elev As Double = 90.0# - SatElev(iSat)

        'Calc sky Y and X
        Dim tmpY As Double = SatDisplayCenterY - Math.Cos(RAD(SatAz(iSat))) * Elev
        ' Zenith plots at the centre and the horizon 90 px out; Y is subtracted so azimuth 0
        ' points up. Elevation 30, azimuth 90 gives centre X + 60.
        Dim SkyY As Long = CLng(tmpY)
        Dim tmpX As Double = SatDisplayCenterX + Math.Sin(RAD(SatAz(iSat))) * Elev
        Dim skyX As Long = CLng(tmpX)

        ChangeSAT(iSat, skyX - 7, SkyY - 7, True)

    End Sub

End Module
