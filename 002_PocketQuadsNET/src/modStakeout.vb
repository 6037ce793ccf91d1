' Sets up and displays navigation toward a stakeout waypoint. GetStakeoutNE must run first: it
' finds the named waypoint in the Points table through the shared dbRSPoints recordset and stores
' its north and east in StakeoutN and StakeoutE, converting units when needed. ShowStakeout is
' then called with the current GPSJobN and GPSJobE. It computes an azimuth or north/east offsets
' toward that target, writes them to labels on formGPSMain, and publishes gNavAzimuth for the
' direction picture.
Imports InTheHand.Data
Module modStakeout

    Public Sub GetStakeoutNE()
        Dim SQL As String
        Dim TestString As String

        ' Waypoints are stored with a "[Waypoint]" suffix, so an entry of P1 is searched as
        ' "P1[Waypoint]".
        TestString = formGPSMain.tStakePt.Text & "[Waypoint]"

        ' The shared recordset is closed and reused for this query. Both exit paths call
        ' ReOpenPoints so that later code gets the normal point set back.
        dbRSPoints.Close()
        ' Single quotes are doubled so the name stays inside the SQL literal; A'B becomes
        ' 'A''B[Waypoint]'.
        SQL = "SELECT * From Points WHERE Points.Deleted = 0 AND Points.MyText = '" & Replace(TestString, "'", "''") & "'"
        dbRSPoints.Open(SQL, dbCN, Adoce.LockType.Optimistic, CommandType.Text)
        If dbRSPoints.Count = 0 Then
            Call ReOpenPoints()
            'Waypoint not found!
            TestString = Replace(TestString, "[Waypoint]", "")
            Call ShowMessage("Waypoint " & TestString & " not found.", 1)
            Exit Sub
        End If

        ' Staking mode and the Stop caption are set only after a match is found.
        IsStaking = True
        formGPSMain.cGo.Text = "Stop"
        'Get Stakeout to GPS Coordinates
        If dbRSPoints.Fields("Slice").Value = 0 Then
            StakeoutN = CDbl(dbRSPoints.Fields("North").Value)
            StakeoutE = CDbl(dbRSPoints.Fields("East").Value)
        Else
            If formGPSMain.cbToGPS.Checked = False Then
                StakeoutN = CDbl(dbRSPoints.Fields("ClickN").Value)
                StakeoutE = CDbl(dbRSPoints.Fields("ClickE").Value)
            Else
                StakeoutN = CDbl(dbRSPoints.Fields("North").Value)
                StakeoutE = CDbl(dbRSPoints.Fields("East").Value)
            End If
        End If
        ' When the point's units differ from EngMet, Unit takes the point's units and both
        ' coordinates pass through CnvtD.
        If dbRSPoints.Fields("Units").Value <> EngMet Then
            Unit = CInt(dbRSPoints.Fields("Units").Value)
            StakeoutN = CDbl(CnvtD(StakeoutN))
            StakeoutE = CDbl(CnvtD(StakeoutE))
        End If

        Call ReOpenPoints()

    End Sub
    Public Sub ShowStakeout()
        Dim Slope As Double
        Dim NMoveV(2) As Double
        Dim ALowV(2) As Double
        Dim LGPSJobE, LGPSJobN As Double
        Dim SaveAfx As Integer
        Dim NavAzimuth As Double
        ' Deltas run from the current position to the target; a target at N 1000 with GPS at N 990
        ' gives LGPSJobN = 10.
        LGPSJobN = StakeoutN - GPSJobN
        LGPSJobE = StakeoutE - GPSJobE
        ' North reference: oTo gives the azimuth from here to the target, and oFrom the reverse.
        ' With neither checked, NavAzimuth stays 0.
        If formGPSMain.oRefNorth.Checked Then
            If formGPSMain.oTo.Checked Then
                NavAzimuth = az(GPSJobN, GPSJobE, StakeoutN, StakeoutE)
            ElseIf formGPSMain.oFrom.Checked Then
                NavAzimuth = az(StakeoutN, StakeoutE, GPSJobN, GPSJobE)
            End If
        ElseIf formGPSMain.oRefMomentum.Checked Then
            ' Travel direction is updated only after moving at least gChangeD from the last
            ' anchor, which then moves to the current position.
            Slope = Math.Sqrt((MomentumPreN - GPSJobN) ^ 2 + (MomentumPreE - GPSJobE) ^ 2)
            If Slope >= gChangeD Then
                MomentumAz = az(MomentumPreN, MomentumPreE, GPSJobN, GPSJobE)
                MomentumPreN = GPSJobN
                MomentumPreE = GPSJobE
            End If
            ' afxLng is zeroed while these labels are formatted and then restored. In momentum
            ' mode, these two labels show the current north and east.
            SaveAfx = afxLng
            afxLng = 0
            formGPSMain.LMoveAz.Text = FIXStr(GPSJobN, -3) & " N" ' "## ### ##0.000"
            NavAzimuth = az(GPSJobN, GPSJobE, StakeoutN, StakeoutE)
            ' The target azimuth is made relative to travel direction: a target at 10 with
            ' MomentumAz 350 becomes 370 − 350 = 20.
            If NavAzimuth < MomentumAz Then NavAzimuth = NavAzimuth + 360
            NavAzimuth = NavAzimuth - MomentumAz
            formGPSMain.LPointAz.Text = FIXStr(GPSJobE, -3) & " E" ' "## ### ##0.000"
            afxLng = SaveAfx
        End If
        SaveAfx = afxLng
        afxLng = 0
        ' Bearing mode: momentum always shows "Go" plus DMS. North reference shows DMS, or AtoB
        ' when cbBg is checked. The distance comes from gDist, which this routine does not
        ' compute.
        If CInt(formGPSMain.cbNE.Checked) = 0 Then
            If CInt(formGPSMain.cbBg.Checked) = 0 Then
                If formGPSMain.oRefMomentum.Checked Then
                    formGPSMain.LStakeAz.Text = "Go " & DMS(NavAzimuth)
                Else
                    formGPSMain.LStakeAz.Text = DMS(NavAzimuth)
                End If
            Else
                If formGPSMain.oRefMomentum.Checked Then
                    formGPSMain.LStakeAz.Text = "Go " & DMS(NavAzimuth)
                Else
                    formGPSMain.LStakeAz.Text = AtoB(NavAzimuth)
                End If
            End If
            formGPSMain.LStakeDist.Text = FIXStr(gDist, -3) ' "## ### ##0.000"
        Else
            ' Offset mode: oTo labels each delta by its sign, so LGPSJobN = −5 shows magnitude 5
            ' with S.
            If formGPSMain.oTo.Checked Then
                If LGPSJobN >= 0 Then
                    formGPSMain.LStakeAz.Text = FIXStr(LGPSJobN, -3) & " N" ' "## ### ##0.000"
                Else
                    formGPSMain.LStakeAz.Text = FIXStr(Math.Abs(LGPSJobN), -3) & " S" ' "## ### ##0.000"
                End If
                If LGPSJobE >= 0 Then
                    formGPSMain.LStakeDist.Text = FIXStr(LGPSJobE, -3) & " E" ' "## ### ##0.000"
                Else
                    formGPSMain.LStakeDist.Text = FIXStr(Math.Abs(LGPSJobE), -3) & " W" ' "## ### ##0.000"
                End If
            Else
                If LGPSJobN >= 0 Then
                    formGPSMain.LStakeAz.Text = FIXStr(LGPSJobN, -3) & " S" ' "## ### ##0.000"
                Else
                    formGPSMain.LStakeAz.Text = FIXStr(Math.Abs(LGPSJobN), -3) & " N" ' "## ### ##0.000"
                End If
                If LGPSJobE >= 0 Then
                    formGPSMain.LStakeDist.Text = FIXStr(LGPSJobE, -3) & " W" ' "## ### ##0.000"
                Else
                    formGPSMain.LStakeDist.Text = FIXStr(Math.Abs(LGPSJobE), -3) & " E" ' "## ### ##0.000"
                End If
            End If
        End If
        afxLng = SaveAfx
        ' The azimuth is shared for drawing, and PicDir is repainted only while the stakeout panel
        ' is visible.
        gNavAzimuth = NavAzimuth
        If formGPSMain.fStakeout.Visible Then formGPSMain.PicDir.Invalidate()

    End Sub

End Module
