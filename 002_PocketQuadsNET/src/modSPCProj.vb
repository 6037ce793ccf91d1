''' <summary>
''' Converts between geographic latitude/longitude and State Plane grid coordinates for one zone at
''' a time, using zone parameters read from a local ADOCE table. OpenSPC opens the table,
''' SPC_GetZones lists its rows in two settings combo boxes, and SPC_Select copies the chosen row
''' into the module-level SPC_ fields. SPCStart then dispatches on SPC_TypeInt to a transverse
''' Mercator (1), oblique Mercator (2) or Lambert (3) routine. Each routine leaves its results in
''' shared fields (SPC_n/SPC_e or SPC_lat/SPC_long, plus SPC_converge and SPC_gsf) rather than in
''' its return value. Distances pass through SPC_cnvtd, which depends on the Unit and EngMet
''' settings that the routines change on each call.
''' </summary>
Module modSPCProj
    'modSPCProj.vb contains all project functions
    'related to the State Plane Coordinate system

    Public dbCNSPC As InTheHand.Data.Adoce.AdoceConnection
    ''' <summary>
    ''' One shared cursor over every zone row. SPC_GetZones leaves it at EOF, and SPC_Select
    ''' repositions it by walking from the first row, so the combo index and the row position must
    ''' follow the same order.
    ''' </summary>
    Public dbRSSPC As InTheHand.Data.Adoce.Recordset

    ''' <summary>
    ''' Sentinel returned when a zone type or zone parameter cannot be used by a formula.
    ''' </summary>
    Private Const INVALID_LAT As Double = -1

    Public SPC_ZoneInt As Integer
    Public SPC_StateStr As String
    Public SPC_ZoneStr As String
    Public SPC_ZoneLng As Long
    ''' <summary>
    ''' 1, 2 or 3 selects the projection in SPCStart. A NAD27- row is reduced by 3 in SPC_Select,
    ''' and any other value makes SPCStart do no work.
    ''' </summary>
    Public SPC_TypeInt As Long
    ''' <summary>
    ''' SPC_cm1 and SPC_cm2 mean different things by projection. For TM, cm1 is the central meridian
    ''' and cm2 gives the scale as 1 - 1/cm2. For Lambert, they are the two standard parallels in
    ''' dd.mm form.
    ''' </summary>
    Public SPC_cm1, SPC_cm2 As Double
    Public SPC_golong, SPC_golat, SPC_goeast, SPC_gonorth As Double
    Public SPC_SinBo As Double

    Public NAD27 As Boolean

    ''' <summary>
    ''' Outputs of the forward routines, in the user's EngMet unit.
    ''' </summary>
    Public SPC_n, SPC_e As Double
    ''' <summary>
    ''' Outputs of the inverse routines, in decimal degrees.
    ''' </summary>
    Public SPC_lat, SPC_long As Double
    Public SPC_converge As Double
    Public SPC_gsf As Double

    Public Current_Latitude, Current_Longitude As Double

    ''' <summary>
    ''' Guards SPC_GetZones so the combo boxes are filled once per session.
    ''' </summary>
    Public AlreadyGotZones As Boolean = False

    ''' <summary>
    ''' Fills both settings combo boxes with one "State Zone" entry per row, in recordset order. The
    ''' list index a user picks can then be passed unchanged to SPC_Select.
    ''' </summary>
    Public Sub SPC_GetZones()

        On Error GoTo 0
        ' Any failure, such as an unopened or empty recordset, is silently skipped, and execution
        ' continues with the next statement.
        On Error Resume Next

        If AlreadyGotZones Then Exit Sub

        Dim tstring As String
        Dim cntint As Integer = 0

        dbRSSPC.MoveFirst()

        WaitCursor(True)
        ' The combos are hidden while filling, so the list is not redrawn once per added item.
        formSettings.Combo1.Visible = False
        formSettings.Combo1.Items.Clear()
        formSettings.Combo2.Visible = False
        formSettings.Combo2.Items.Clear()
        ' The body runs before EOF is tested, so the loop assumes at least one row.
        Do

            tstring = dbRSSPC.Fields("StateStr").ToString + " " + dbRSSPC.Fields("ZoneStr").ToString
            formSettings.Combo1.Items.Add(tstring)
            formSettings.Combo2.Items.Add(tstring)
            cntint += 1

            dbRSSPC.MoveNext()
        Loop Until dbRSSPC.EOF = True
        WaitCursor(False)
        formSettings.Combo1.Visible = True
        formSettings.Combo2.Visible = True

        formSettings.Combo1.SelectedIndex = 0
        formSettings.Combo2.SelectedIndex = 0

        ' Set only at the end, so a later call repeats the work if this point is not reached.
        AlreadyGotZones = True
    End Sub

    ''' <summary>
    ''' Moves the shared cursor to row SelectedZone and copies that row into the SPC_ fields. For
    ''' example, 2 means MoveFirst then two MoveNext calls, which reaches the third row. A negative
    ''' value leaves the cursor where it is and reads whatever row it points at.
    ''' </summary>
    Sub SPC_Select(ByVal SelectedZone As Integer)

        If SelectedZone = 0 Then
            dbRSSPC.MoveFirst()
        ElseIf SelectedZone > 0 Then
            dbRSSPC.MoveFirst()
            For i As Integer = 1 To SelectedZone
                dbRSSPC.MoveNext()
            Next
        End If

        SPC_ZoneInt = SelectedZone
        SPC_StateStr = dbRSSPC.Fields("StateStr").ToString
        SPC_ZoneStr = dbRSSPC.Fields("ZoneStr").ToString
        SPC_ZoneLng = CLng(dbRSSPC.Fields("ZoneLng").Value)
        SPC_TypeInt = CInt(dbRSSPC.Fields("TypeInt").Value)
        SPC_cm1 = CDbl(dbRSSPC.Fields("Cm1").Value)
        SPC_cm2 = CDbl(dbRSSPC.Fields("Cm2").Value)
        SPC_golong = CDbl(dbRSSPC.Fields("GoLong").Value)
        SPC_golat = CDbl(dbRSSPC.Fields("GoLat").Value)
        SPC_goeast = CDbl(dbRSSPC.Fields("GoEast").Value)
        SPC_gonorth = CDbl(dbRSSPC.Fields("GoNorth").Value)
        SPC_SinBo = CDbl(dbRSSPC.Fields("F1").Value)

        ' A state string containing "NAD27-" marks a datum variant. Its type code is stored 3
        ' higher, so type 4 becomes 1 (TM), 5 becomes 2 and 6 becomes 3.
        If InStr(SPC_StateStr, "NAD27-", CompareMethod.Binary) > 0 Then
            NAD27 = True
            SPC_TypeInt -= 3
        Else
            NAD27 = False
        End If

    End Sub

    ''' <summary>
    ''' Entry point for a conversion. wayInt 1 takes latitude/longitude and fills SPC_n/SPC_e, while
    ''' wayInt 2 takes northing/easting in unit inunitInt and fills SPC_lat/SPC_long. The return
    ''' value is INVALID_LAT for type 0 and 0 otherwise, because resultInt is never returned.
    ''' Callers therefore read the module-level outputs. SPC_Select must have run first.
    ''' </summary>
    Public Function SPCStart(ByVal wayInt As Integer, ByVal in1 As Double, ByVal in2 As Double, ByVal inunitInt As Integer) As Double

        'Routine contained in conversion functions
        Dim resultInt As Integer

        If wayInt = 1 Then 'Lat, Long to SPC
            Select Case SPC_TypeInt
                Case 0 : SPCStart = INVALID_LAT
                ' The zone type decides the projection formulas; the latitude/longitude inputs are
                ' in the user's angle format, which rad_dec_user decodes.
                Case 1 : resultInt = CInt(LLtoSPC_TM(in1, in2))
                Case 2 : resultInt = CInt(LLtoSPC_OM(in1, in2))
                Case 3 : resultInt = CInt(LLtoSPC_Lambert(in1, in2))
            End Select

        ElseIf wayInt = 2 Then 'SPC to Lat, Long
            Select Case SPC_TypeInt
                Case 0 : SPCStart = INVALID_LAT
                ' For the inverse routines, in1 is the northing, in2 the easting, and inunitInt
                ' the unit code of both, as understood by SPC_cnvtd.
                Case 1 : resultInt = CInt(SPCtoLL_TM(in1, in2, inunitInt)) 'in1 = northing, in2 = easting
                Case 2 : resultInt = CInt(SPCtoLL_OM(in1, in2, inunitInt))
                Case 3 : resultInt = CInt(SPCtoLL_Lambert(in1, in2, inunitInt))
            End Select
        End If

    End Function

    'SPC Routines

    Public Function LLtoSPC_TM(ByVal Latitude As Double, ByVal Longitude As Double) As Double

        ' Transverse Mercator forward conversion by power series in L, the longitude difference
        ' scaled by cos(latitude). The northing is the meridian arc from the origin latitude plus
        ' the series, and the easting is the false easting minus R·L·(series). It sets SPC_n,
        ' SPC_e, SPC_converge and SPC_gsf, and returns Retval.
        Dim SemiMajorAxis As Double = 6378137.0
        Dim dblA1, dblA2, dblA3, dblA4, dblA5, dblA6, dblA7 As Double
        Dim SemiMinorAxis As Double = 6356752.3141403
        Dim dblC1, dblC3, dblC5, dblR, dblE_Coord, dblE0, spne2 As Double
        Dim dblEccen As Double = 0.0066943800229034
        Dim dbleta2, dblFlat, dblF2, dblF4 As Double
        Dim InvFlat As Double = 298.25722210088
        dblFlat = 1 / InvFlat
        Dim dblScaleFactor, ScaleAtOrigin, dblL, dblLambda, dblLambda0, dblThirdFlat As Double
        Dim dblRectRadius As Double = 6367449.14577
        Dim Retval As Double = 0
        Dim dblN_Coord, dblN0, dblPhi, dblPhi0, dblS, dblS0, dbltd, dblConvergence, spcos3 As Double
        Dim alpha_1_27 As Double = -0.005048250776
        Dim alpha_2_27 As Double = 0.000021259204
        Dim alpha_3_27 As Double = -0.000000111423
        Dim alpha_4_27 As Double = 0.000000000626
        Dim alpha_1_83 As Double = 0.005022893948
        Dim alpha_2_83 As Double = 0.000029370625
        Dim alpha_3_83 As Double = 0.000000235059
        Dim alpha_4_83 As Double = 0.000000002181

        'rectifying latitude of the origin
        dblPhi0 = rad_dec(SPC_golat)
        ' The rectifying latitude of the origin uses the _27 series, evaluated in Horner form in
        ' cos²φ.
        spcos3 = Math.Cos(dblPhi0) ^ 2
        Dim dblOmega As Double
        Dim dblOmega0 As Double = dblPhi0 + Math.Sin(dblPhi0) * Math.Cos(dblPhi0) * _
              (alpha_1_27 + spcos3 * (alpha_2_27 + spcos3 * _
              (alpha_3_27 + alpha_4_27 * spcos3)))

        ' Retval is the only thing returned, so a zero cm2 is reported to the caller as
        ' INVALID_LAT.
        If SPC_cm2 = 0 Then
            Retval = INVALID_LAT
        End If

        ' The zone's scale factor is stored as a denominator. For example, cm2 = 10000 gives
        ' ScaleAtOrigin = 1 - 1/10000 = 0.9999.
        ScaleAtOrigin = 1.0 - 1.0 / SPC_cm2
        ' This is the scaled meridian distance to the origin latitude, subtracted below so that
        ' northings are measured from the grid origin.
        dblS0 = ScaleAtOrigin * dblOmega0 * dblRectRadius

        'second eccentricity squared
        spne2 = ((SemiMajorAxis ^ 2) - (SemiMinorAxis ^ 2)) / (SemiMinorAxis ^ 2)

        ' Point coordinates use the user's DMS or decimal setting, while zone parameters are
        ' always dd.mm and go through rad_dec.
        dblLambda = rad_dec_user(Longitude)
        dblPhi = rad_dec_user(Latitude)
        dblLambda0 = rad_dec(SPC_cm1)
        ' The difference is taken as point minus central meridian. Because dblA1 is negative, a
        ' larger longitude value gives a smaller easting.
        dblL = (dblLambda - dblLambda0) * Math.Cos(dblPhi)

        'rectifying latitude of the point
        spcos3 = Math.Cos(dblPhi) ^ 2
        ' The point's rectifying latitude uses the same series as the origin, so dblS - dblS0 is
        ' the arc length between the two latitudes.
        dblOmega = dblPhi + Math.Sin(dblPhi) * Math.Cos(dblPhi) * _
              (alpha_1_27 + spcos3 * (alpha_2_27 + spcos3 * _
              (alpha_3_27 + alpha_4_27 * spcos3)))
        dblS = ScaleAtOrigin * dblOmega * dblRectRadius

        'radius of curvature in the prime vertical (scaled)
        dblR = dblEccen * Math.Sin(dblPhi) ^ 2
        dblR = (1 - dblR) ^ 0.5
        ' R is the prime-vertical radius N = a/√(1 - e²sin²φ), already multiplied by the zone
        ' scale.
        dblR = ScaleAtOrigin * SemiMajorAxis / dblR

        dbltd = Math.Tan(dblPhi)
        dblA2 = 0.5 * dblR * dbltd
        ' The false northing is added after the series, so N0 shifts every northing in the zone
        ' equally.
        dblN0 = SPC_gonorth
        dblThirdFlat = (SemiMajorAxis - SemiMinorAxis) / (SemiMajorAxis + SemiMinorAxis)
        ' η² = e'²cos²φ appears in every higher-order coefficient below.
        dbleta2 = spne2 * Math.Cos(dblPhi) ^ 2

        dblA4 = 4 * dbleta2
        dblA4 = dbleta2 * (9 + dblA4)
        dblA4 = 1 / 12 * (5 - dbltd ^ 2 + dblA4)
        dblA6 = 1 / 360 * (61 - 58 * dbltd ^ 2 + dbltd ^ 4 + dbleta2 * (270 - 330 * dbltd ^ 2))

        'northing
        dblN_Coord = dblA2 * dblL ^ 2 * (1 + dblL ^ 2 * (dblA4 + dblA6 * dblL ^ 2))
        ' Northing = arc from origin latitude + false northing + ½R·tanφ·L²(1 + L²(A4 + A6·L²)).
        dblN_Coord = dblS - dblS0 + dblN0 + dblN_Coord

        'easting
        dblE0 = SPC_goeast
        dblA1 = -dblR
        dblA3 = 1 - dbltd ^ 2 + dbleta2
        dblA3 = dblA3 / 6
        dblA5 = 58 * dbltd ^ 2
        dblA5 = dbleta2 * (14 - dblA5)
        dblA5 = 5 - 18 * dbltd ^ 2 + dbltd ^ 4 + dblA5
        dblA5 = dblA5 / 120
        dblA7 = (61 - 479 * dbltd ^ 2 + 179 * dbltd ^ 4 - dbltd ^ 6) / 5040
        dblE_Coord = dblA7 * dblL ^ 2
        dblE_Coord = dblL ^ 2 * (dblA5 + dblE_Coord)
        dblE_Coord = dblL ^ 2 * (dblA3 + dblE_Coord)
        ' The easting terms are built from the inside out, up to L⁷: A1·L(1 + L²(A3 + L²(A5 +
        ' A7·L²))).
        dblE_Coord = dblA1 * dblL * (1 + dblE_Coord)
        dblE_Coord = dblE0 + dblE_Coord

        'convergence
        dblC1 = -dbltd
        dblC3 = 1 / 3 * (1 + 3 * dbleta2 + 2 * dbleta2 ^ 2)
        dblC5 = 1 / 15 * (2 - dbltd ^ 2)
        ' Meridian convergence, in radians, from the series -tanφ·L(1 + L²(C3 + C5·L²)).
        dblConvergence = dblC1 * dblL * (1 + dblL ^ 2 * (dblC3 + dblC5 * dblL ^ 2))

        'grid scale factor
        dblF2 = (1 + dbleta2) / 2
        dblF4 = 24 * dbltd ^ 2
        dblF4 = dbleta2 * (9 - dblF4)
        dblF4 = 5 - 4 * dbltd ^ 2 + dblF4
        dblF4 /= 12
        dblScaleFactor = 1 + dblF4 * dblL ^ 2
        dblScaleFactor = dblF2 * dblL ^ 2 * dblScaleFactor
        dblScaleFactor = 1 + dblScaleFactor
        ' The point scale is k0·(1 + F2·L²(1 + F4·L²)). It is exactly k0 on the central meridian,
        ' where L = 0.
        dblScaleFactor = ScaleAtOrigin * dblScaleFactor

        ' Unit 2 tells SPC_cnvtd the values are in the unit that EngMet 2 leaves unchanged, so
        ' results come out in the user's EngMet unit. Unit stays 2 after this call.
        modQuads.Unit = 2

        SPC_n = SPC_cnvtd(dblN_Coord)
        SPC_e = SPC_cnvtd(dblE_Coord)
        SPC_converge = Calcs.DEG(dblConvergence)
        SPC_gsf = dblScaleFactor

        Return Retval
    End Function


    ''' <summary>
    ''' Converts a zone parameter stored as dd.mm to radians. It assumes the formatted string holds
    ''' exactly two minute digits after a decimal point. For example, "34.30" gives 34 + 30/60 =
    ''' 34.5°.
    ''' </summary>
    Public Function rad_dec(ByVal DMSin As Double) As Double
        'in DMS --> Out Radians
        Dim DegOut As Double
        Dim dPos As Integer
        Dim DegTemp As Double
        Dim DMSTemp As Double = DMSin
        ' Left(DMSStr, dPos - 1) below needs a "." in this string.
        Dim DMSStr As String = FIXStr(DMSin, -2) 'dd.mm

        'get decimal
        DegTemp = CDbl(Right(DMSStr, 2)) / 60

        'get position of decimal
        dPos = InStr(DMSStr, ".", CompareMethod.Binary)

        'get deg out (minus minutes)
        DegOut = CDbl(Left(DMSStr, dPos - 1)) 'integer of degs
        DegOut += DegTemp

        Return Calcs.RAD(DegOut)
    End Function

    ''' <summary>
    ''' Converts a user-entered angle to radians. When IsDDMMSS is set, the value is read as
    ''' dd.mmssssss. Otherwise it is treated as decimal degrees.
    ''' </summary>
    Public Function rad_dec_user(ByVal DMSin As Double) As Double
        'in DMS --> Out Radians
        Dim DegOut As Double
        Dim dPos As Integer
        Dim DegTemp As Double

        If IsDDMMSS Then
            Dim SecTemp As Double
            Dim tmps As String
            Dim DMSTemp As Double = DMSin
            ' Nine decimals give two minute digits followed by seven second digits. For example,
            ' "45.301530000" splits into 45°, 30', and "1530000".
            Dim DMSStr As String = FIXStr(DMSin, -9) 'dd.mmssssss

            'get position of decimal
            dPos = InStr(DMSStr, ".", CompareMethod.Binary)

            'get deg out (minus minutes)
            DegOut = CDbl(Left(DMSStr, dPos - 1)) 'integer of degs

            'get minutes
            DegTemp = CDbl(Mid(DMSStr, dPos + 1, 2))

            'get seconds
            tmps = Mid(DMSStr, dPos + 3, 7)
            ' The seven second digits are re-split as ss.sssss, so "1530000" becomes "15.30000",
            ' which is 15.3".
            tmps = Left(tmps, 2) + "." + Right(tmps, 5)
            SecTemp = CDbl(tmps)

            ' Continuing the example: 45 + 30/60 + 15.3/3600 = 45.50425°.
            DegOut = DegOut + DegTemp / 60 + SecTemp / 3600
            rad_dec_user = Calcs.RAD(DegOut)
        Else
            rad_dec_user = Calcs.RAD(DMSin)
        End If
    End Function

    ''' <summary>
    ''' Transverse Mercator inverse. It converts inputs to meters, finds the footpoint latitude from
    ''' the northing, then applies power series in Q = (E - E0)/R for latitude, longitude,
    ''' convergence and scale. It sets SPC_lat and SPC_long in decimal degrees, not the user's DMS
    ''' form. It returns INVALID_LAT only when cm2 is zero, and otherwise 0.
    ''' </summary>
    Public Function SPCtoLL_TM(ByVal inn As Double, ByVal ine As Double, ByVal GetUnit As Integer) As Double

        Dim SemiMajorAxis, SemiMinorAxis As Double
        Dim dblB2, dblB3, dblB4, dblB5, dblB6, dblB7 As Double
        Dim dblEp, dblC1, dblC3, dblC5, speast, dblE0, spne2, dblEccen, dbleta2, dblFlat As Double
        Dim dblG2, dblG4, InvFlat, dblScaleFactor, ScaleAtOrigin, dblL, dblLambda, dblLambda0 As Double
        Dim dblRectRadius, spnorth, dblN0, dblPhi, dblPhi0, dblPhiF, dblQ, dblR, dblS0, dblConvergence As Double
        Dim MathunitInt As Integer = GetUnit
        Dim dblTanPhi, dblSq As Double

        ' EngMet is swapped to 2 just for the two SPC_cnvtd calls, so the inputs are turned into
        ' meters whatever the user's display unit. For example, GetUnit 1 with 1000 gives 304.8.
        Dim TempEng As Integer = modQuads.EngMet
        modQuads.EngMet = 2
        ' Unit is not restored and remains GetUnit after the call.
        modQuads.Unit = MathunitInt
        spnorth = SPC_cnvtd(inn)
        speast = SPC_cnvtd(ine)
        modQuads.EngMet = TempEng

        SemiMajorAxis = 6378137.0
        SemiMinorAxis = 6356752.3141403
        dblEccen = 0.0066943800229034
        InvFlat = 298.25722210088
        dblFlat = 1 / InvFlat
        dblRectRadius = 6367449.14577

        Dim alpha_1_27 As Double = -0.005048250776
        Dim alpha_2_27 As Double = 0.000021259204
        Dim alpha_3_27 As Double = -0.000000111423
        Dim alpha_4_27 As Double = 0.000000000626
        Dim alpha_1_83 As Double = 0.005022893948
        Dim alpha_2_83 As Double = 0.000029370625
        Dim alpha_3_83 As Double = 0.000000235059
        Dim alpha_4_83 As Double = 0.000000002181

        dblPhi0 = rad_dec(SPC_golat)
        dblLambda0 = rad_dec(SPC_cm1)

        'rectifying latitude of the origin
        dblSq = Math.Cos(dblPhi0) ^ 2
        Dim dblOmega As Double
        ' The origin arc uses the same _27 series as LLtoSPC_TM, so the forward and inverse
        ' measure northings from the same point.
        Dim dblOmega0 As Double = dblPhi0 + Math.Sin(dblPhi0) * Math.Cos(dblPhi0) * _
              (alpha_1_27 + dblSq * (alpha_2_27 + dblSq * _
              (alpha_3_27 + alpha_4_27 * dblSq)))

        If (SPC_cm2) = 0 Then
            'formula not valid!!!
            SPCtoLL_TM = INVALID_LAT
            Exit Function
        End If

        dblE0 = SPC_goeast
        spne2 = ((SemiMajorAxis ^ 2) - (SemiMinorAxis ^ 2)) / (SemiMinorAxis ^ 2)

        If (SPC_cm2) = 0 Then
            'formula not valid!!!
            SPCtoLL_TM = INVALID_LAT
            Exit Function
        End If

        ' Same origin arc and scale as the forward routine. These must match for a round trip to
        ' return the starting coordinates.
        ScaleAtOrigin = 1 - 1 / SPC_cm2
        dblS0 = ScaleAtOrigin * dblOmega0 * dblRectRadius
        dblN0 = SPC_gonorth

        'rectifying latitude of the point
        dblOmega = (spnorth - dblN0 + dblS0) / (ScaleAtOrigin * dblRectRadius)

        'footpoint latitude
        dblSq = Math.Cos(dblOmega) ^ 2
        ' The footpoint latitude is obtained from the rectifying latitude with the _83 coefficient
        ' set, which runs the series in the opposite direction.
        dblPhiF = dblOmega + Math.Sin(dblOmega) * Math.Cos(dblOmega) * _
              (alpha_1_83 + dblSq * (alpha_2_83 + dblSq * _
              (alpha_3_83 + alpha_4_83 * dblSq)))

        dbleta2 = spne2 * Math.Cos(dblPhiF) ^ 2
        ' The false easting is removed before scaling, so Q is 0 on the central meridian.
        dblEp = speast - dblE0

        'radius of curvature in the prime vertical (scaled)
        dblR = Math.Sin(dblPhiF) ^ 2
        dblR = dblEccen * dblR
        dblR = (1 - dblR) ^ 0.5
        dblR = ScaleAtOrigin * SemiMajorAxis / dblR
        dblQ = dblEp / dblR

        dblTanPhi = Math.Tan(dblPhiF)

        'latitude
        dblB2 = -0.5 * dblTanPhi * (1 + dbleta2)
        dblB4 = 4 * dbleta2 ^ 2
        dblB4 = dbleta2 * (1 - 9 * dblTanPhi ^ 2 - dblB4)
        dblB4 = 3 * dblTanPhi ^ 2 + dblB4
        dblB4 = -1 / 12 * (5 + dblB4)
        dblB6 = 1 / 360 * (61 + 90 * dblTanPhi ^ 2 + 45 * dblTanPhi ^ 4 + dbleta2 * (46 - 252 * dblTanPhi ^ 2 - 90 * dblTanPhi ^ 4))
        dblSq = dblQ ^ 2
        dblPhi = dblB4 + dblB6 * dblSq
        dblPhi = dblSq * dblPhi
        dblPhi = dblB2 * dblSq * (1 + dblPhi)
        ' Latitude = φf + B2·Q²(1 + Q²(B4 + B6·Q²)). The correction vanishes when the easting
        ' equals the false easting.
        dblPhi = dblPhiF + dblPhi

        'longitude
        dblB3 = -1 / 6 * (1 + 2 * dblTanPhi ^ 2 + dbleta2)
        dblB5 = 1 / 120 * (5 + 28 * dblTanPhi ^ 2 + 24 * dblTanPhi ^ 4 + dbleta2 * (6 + 8 * dblTanPhi ^ 2))
        dblB7 = -1 / 5040 * (61 + 662 * dblTanPhi ^ 2 + 1320 * dblTanPhi ^ 4 + 720 * dblTanPhi ^ 6)
        dblL = dblQ * (1 + dblQ ^ 2 * (dblB3 + dblQ ^ 2 * (dblB5 + dblB7 * dblQ ^ 2)))
        ' Subtracting L/cos φf mirrors the forward easting sign, where a larger longitude value
        ' gives a smaller easting.
        dblLambda = dblLambda0 - dblL / Math.Cos(dblPhiF)

        'convergence
        dblC1 = dblTanPhi
        dblC3 = -1 / 3 * (1 + dblTanPhi ^ 2 - dbleta2 - 2 * dbleta2 ^ 2)
        dblC5 = 1 / 15 * (2 + 5 * dblTanPhi ^ 2 + 3 * dblTanPhi ^ 4)
        dblConvergence = dblC1 * dblQ * (1 + dblQ ^ 2 * (dblC3 + dblC5 * dblQ ^ 2))

        'grid scale factor
        dblG2 = 0.5 * (1 + dbleta2)
        dblG4 = 1 / 12 * (1 + 5 * dbleta2)
        ' The scale is k0 at Q = 0 and grows with the square of the distance from the central
        ' meridian.
        dblScaleFactor = ScaleAtOrigin * (1 + dblG2 * dblQ ^ 2 * (1 + dblG4 * dblQ ^ 2))

        'convert angles from radians back to degrees
        SPC_lat = Calcs.DEG(dblPhi)
        SPC_long = Calcs.DEG(dblLambda)
        SPC_converge = Calcs.DEG(dblConvergence)
        SPC_gsf = dblScaleFactor

    End Function

    ''' <summary>
    ''' Scales a distance between unit codes 1–4 using the module-level Unit (the unit of dist) and
    ''' EngMet (the wanted unit). The pairs Unit/EngMet 1/1, 2/2 and 3/3 return dist unchanged. Any
    ''' code outside these ranges returns 0.
    ''' </summary>
    Public Function SPC_cnvtd(ByVal dist As Double) As Double

        'convert all of the distances back to meters
        '(or convert the units back to something more neutral)

        Dim spcnv As Double

        ' The same target unit is reached from every source. For example, with EngMet 2: Unit 1
        ' multiplies by 0.3048, Unit 2 leaves the value as is, and Unit 3 multiplies by 1200/3937.
        If Unit = 3 Then
            If EngMet = 1 Then
                'my feet
                spcnv = 1200 * dist / (3937 * 0.3048)

            ElseIf EngMet = 2 Then
                'my meter
                spcnv = dist * 1200 / 3937

            ElseIf EngMet = 3 Then
                'no conversion
                spcnv = dist
            End If
        ElseIf Unit = 2 Then
            '  feet
            If EngMet = 1 Then
                'my feet
                spcnv = dist / 0.3048

            ElseIf EngMet = 2 Then
                'my meter
                spcnv = dist

            ElseIf EngMet = 3 Then
                ' This is the inverse of the Unit 3/EngMet 2 factor, so converting one way and
                ' then back returns the original value.
                spcnv = dist / (1200 / 3937)
            End If

        ElseIf Unit = 1 Then
            ' Example: Unit 1 with EngMet 2 turns 1000 into 304.8.
            If EngMet = 1 Then
                'my feet
                spcnv = dist

            ElseIf EngMet = 2 Then
                'my meter
                spcnv = dist * 0.3048

            ElseIf EngMet = 3 Then
                ' This is the reciprocal of the Unit 3/EngMet 1 factor.
                spcnv = dist * 3937 * 0.3048 / 1200
            End If

        ElseIf Unit = 4 Then
            'Chain
            If EngMet = 1 Then
                'my feet
                spcnv = 66 * dist * 1.000002000004

            ElseIf EngMet = 2 Then
                'my meter
                spcnv = 66 * dist * 1200 / 3937

            ElseIf EngMet = 3 Then
                'no conversion
                spcnv = 66 * dist
            End If

        End If
        ' Unit 4 values are first multiplied by 66 and then go through the same factors as the
        ' matching EngMet branch.
        SPC_cnvtd = spcnv
    End Function

    ''' <summary>
    ''' Lambert conformal conic forward conversion with two standard parallels (SPC_cm1, SPC_cm2)
    ''' and a grid origin (SPC_golat, SPC_golong). It computes the cone constant and mapping radii,
    ''' then places the point by its radius and its angle from the origin meridian. It sets SPC_n,
    ''' SPC_e, SPC_converge and SPC_gsf, and returns 0.
    ''' </summary>
    Public Function LLtoSPC_Lambert(ByVal Latitude As Double, ByVal Longitude As Double) As Double
        Dim SemiMajorAxis As Double = 6378137
        Dim SemiMinorAxis As Double = 6356752.3141403
        Dim dblK, dblE_Coord, dblE0 As Double
        ' Flattening and eccentricity are derived here from the axes, instead of using the literal
        ' constants of the TM routines.
        Dim dblF As Double = (SemiMajorAxis - SemiMinorAxis) / SemiMajorAxis
        Dim dblScaleFactor, dblK0, dblLambda, dblLambda0 As Double
        Dim dblEccen As Double = (2 * dblF - dblF ^ 2) ^ 0.5
        Dim dblN_Coord, dblN_Central, dblN0 As Double
        Dim dblPhi As Double = rad_dec_user(Latitude)
        dblLambda = rad_dec_user(Longitude)
        Dim dblPhiCentral, dblPhi0, dblPhi2 As Double
        Dim dblPhi1 As Double = rad_dec(SPC_cm1)
        dblPhi2 = rad_dec(SPC_cm2)
        dblPhi0 = rad_dec(SPC_golat)
        dblLambda0 = rad_dec(SPC_golong)
        dblN0 = SPC_gonorth
        dblE0 = SPC_goeast
        Dim dblQ, dblQCentral, dblQ0, dblQ2, dblQ1, dblR, dblR0, dblRb, dblSinPhi0, dblGamma As Double

        'isometric latitude of the first standard parallel
        Dim dblQa As Double = 1 + dblEccen * Math.Sin(dblPhi1)
        Dim dblQb As Double = 1 - dblEccen * Math.Sin(dblPhi1)
        Dim dblQc As Double = 1 + Math.Sin(dblPhi1)
        Dim dblQd As Double = 1 - Math.Sin(dblPhi1)
        ' Isometric latitude q = ½[ln((1+sinφ)/(1-sinφ)) - e·ln((1+e·sinφ)/(1-e·sinφ))]. It is
        ' repeated below for the other parallels and for the point.
        dblQ1 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        Dim dblWCentral, dblW2 As Double
        Dim dblW1 As Double = (1 - dblEccen ^ 2 * Math.Sin(dblPhi1) ^ 2) ^ 0.5

        'isometric latitude of the second standard parallel
        dblQa = 1 + dblEccen * Math.Sin(dblPhi2)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi2)
        dblQc = 1 + Math.Sin(dblPhi2)
        dblQd = 1 - Math.Sin(dblPhi2)
        dblQ2 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        dblW2 = (1 - dblEccen ^ 2 * Math.Sin(dblPhi2) ^ 2) ^ 0.5

        'isometric latitude of the grid origin
        dblQa = 1 + dblEccen * Math.Sin(dblPhi0)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi0)
        dblQc = 1 + Math.Sin(dblPhi0)
        dblQd = 1 - Math.Sin(dblPhi0)
        dblQ0 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))

        'sine of the central parallel
        dblSinPhi0 = dblW2 * Math.Cos(dblPhi1) / (dblW1 * Math.Cos(dblPhi2))
        ' sin φ0 is the cone constant ln(w2·cosφ1/(w1·cosφ2))/(q2 - q1). The two standard
        ' parallels must differ, or the divisor is zero.
        dblSinPhi0 = Math.Log(dblSinPhi0) / (dblQ2 - dblQ1)

        dblQa = 1 + dblEccen * dblSinPhi0
        dblQb = 1 - dblEccen * dblSinPhi0
        dblQc = 1 + dblSinPhi0
        dblQd = 1 - dblSinPhi0
        dblQCentral = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        dblWCentral = (1 - dblEccen ^ 2 * dblSinPhi0 ^ 2) ^ 0.5

        'mapping radius
        dblK = SemiMajorAxis * Math.Cos(dblPhi2) * Math.Exp(dblQ2 * dblSinPhi0) / (dblW2 * dblSinPhi0)
        ' K is the mapping radius at the equator. Dividing by exp(q·sinφ0) gives the radius at
        ' latitude q, so Rb is the radius at the grid origin.
        dblRb = dblK / Math.Exp(dblQ0 * dblSinPhi0)
        dblR0 = dblK / Math.Exp(dblQCentral * dblSinPhi0)
        dblPhiCentral = Math.Asin(dblSinPhi0)
        dblK0 = dblWCentral * Math.Tan(dblPhiCentral) * dblR0 / SemiMajorAxis
        dblN_Central = dblRb + dblN0 - dblR0

        'isometric latitude of the point
        dblQa = 1 + dblEccen * Math.Sin(dblPhi)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi)
        dblQc = 1 + Math.Sin(dblPhi)
        dblQd = 1 - Math.Sin(dblPhi)
        ' Isometric latitude of the input point, with the same formula as the parallels.
        dblQ = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))

        ' Points closer to the pole have a larger q and therefore a smaller radius.
        dblR = dblK / Math.Exp(dblQ * dblSinPhi0)
        ' Gamma is the point's angle from the origin meridian on the cone, and it is also the
        ' convergence. A longitude value smaller than the origin gives a positive gamma and an
        ' easting above E0.
        dblGamma = (dblLambda0 - dblLambda) * dblSinPhi0
        ' The apex of the cone lies Rb above the origin northing, so the northing is measured down
        ' from there.
        dblN_Coord = dblRb + dblN0 - dblR * Math.Cos(dblGamma)
        dblE_Coord = dblE0 + dblR * Math.Sin(dblGamma)

        'grid scale factor
        dblScaleFactor = (1 - dblEccen ^ 2 * Math.Sin(dblPhi) ^ 2) ^ 0.5
        ' The scale factor equals √(1 - e²sin²φ)·R·sinφ0/(a·cosφ).
        dblScaleFactor = dblScaleFactor * (dblR * Math.Sin(dblPhiCentral)) / (SemiMajorAxis * Math.Cos(dblPhi))

        ' Unit 2 is set so that SPC_cnvtd turns meters into the user's EngMet unit, as in
        ' LLtoSPC_TM.
        modQuads.Unit = 2

        SPC_n = SPC_cnvtd(dblN_Coord)
        SPC_e = SPC_cnvtd(dblE_Coord)
        SPC_converge = Calcs.DEG(dblGamma)
        SPC_gsf = dblScaleFactor

    End Function


    ''' <summary>
    ''' Lambert inverse conversion. It rebuilds the same cone constants as the forward routine,
    ''' recovers radius and angle from the grid offsets, and solves for latitude by three Newton
    ''' steps on sinφ. It sets SPC_lat, SPC_long (decimal degrees), SPC_converge and SPC_gsf, and
    ''' returns 0.
    ''' </summary>
    Function SPCtoLL_Lambert(ByVal inn As Double, ByVal ine As Double, ByVal GetUnit As Integer) As Double

        Dim SemiMajorAxis, SemiMinorAxis, dblK, dblEast, dblE0, dblE_Prime, dblF As Double
        Dim dblF1, dblF2, dblIter, dblScaleFactor, dblK0, dblLambda, dblLambda0, dblEccen As Double
        Dim dblNorth, dblN_Central, dblN0, dblPhi, dblPhiCentral, dblPhi0, dblPhi2, dblPhi1 As Double
        Dim dblQ, dblQCentral, dblQ0, dblQ2, dblQ1, dblR, dblR0, dblN_Prime, dblRb, dblSinPhi, dblSinPhi0, dblGamma As Double

        Dim MathunitInt As Integer = GetUnit
        Dim dblQa, dblQb, dblQc, dblQd As Double

        ' The same EngMet-to-2 swap as SPCtoLL_TM. The inputs become meters, EngMet is put back,
        ' and Unit stays GetUnit.
        Dim Temp As Double = modQuads.EngMet
        modQuads.EngMet = 2
        modQuads.Unit = MathunitInt
        dblNorth = SPC_cnvtd(inn)
        dblEast = SPC_cnvtd(ine)
        modQuads.EngMet = CInt(Temp)

        SemiMajorAxis = 6378137
        SemiMinorAxis = 6356752.3141403
        dblF = (SemiMajorAxis - SemiMinorAxis) / SemiMajorAxis
        dblEccen = (2 * dblF - dblF ^ 2) ^ 0.5

        dblPhi1 = rad_dec(SPC_cm1)
        dblPhi2 = rad_dec(SPC_cm2)
        dblPhi0 = rad_dec(SPC_golat)
        dblLambda0 = rad_dec(SPC_golong)
        dblN0 = SPC_gonorth
        dblE0 = SPC_goeast

        'isometric latitude of the first standard parallel
        dblQa = 1 + dblEccen * Math.Sin(dblPhi1)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi1)
        dblQc = 1 + Math.Sin(dblPhi1)
        dblQd = 1 - Math.Sin(dblPhi1)
        dblQ1 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        Dim dblWCentral, dblW2 As Double
        Dim dblW1 As Double = (1 - dblEccen ^ 2 * Math.Sin(dblPhi1) ^ 2) ^ 0.5

        'isometric latitude of the second standard parallel
        dblQa = 1 + dblEccen * Math.Sin(dblPhi2)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi2)
        dblQc = 1 + Math.Sin(dblPhi2)
        dblQd = 1 - Math.Sin(dblPhi2)
        dblQ2 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        dblW2 = (1 - dblEccen ^ 2 * Math.Sin(dblPhi2) ^ 2) ^ 0.5

        'isometric latitude of the grid origin
        dblQa = 1 + dblEccen * Math.Sin(dblPhi0)
        dblQb = 1 - dblEccen * Math.Sin(dblPhi0)
        dblQc = 1 + Math.Sin(dblPhi0)
        dblQd = 1 - Math.Sin(dblPhi0)
        dblQ0 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))

        'sine of the central parallel
        dblSinPhi0 = dblW2 * Math.Cos(dblPhi1) / (dblW1 * Math.Cos(dblPhi2))
        dblSinPhi0 = Math.Log(dblSinPhi0) / (dblQ2 - dblQ1)

        dblQa = 1 + dblEccen * dblSinPhi0
        dblQb = 1 - dblEccen * dblSinPhi0
        dblQc = 1 + dblSinPhi0
        dblQd = 1 - dblSinPhi0
        dblQCentral = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb))
        dblWCentral = (1 - dblEccen ^ 2 * dblSinPhi0 ^ 2) ^ 0.5

        'mapping radius
        dblK = SemiMajorAxis * Math.Cos(dblPhi2) * Math.Exp(dblQ2 * dblSinPhi0) / (dblW2 * dblSinPhi0)
        dblRb = dblK / Math.Exp(dblQ0 * dblSinPhi0)
        dblR0 = dblK / Math.Exp(dblQCentral * dblSinPhi0)
        dblPhiCentral = Math.Asin(dblSinPhi0)
        dblK0 = dblWCentral * Math.Tan(dblPhiCentral) * dblR0 / SemiMajorAxis
        dblN_Central = dblRb + dblN0 - dblR0

        ' The offsets are measured from the cone apex: N' points down the origin meridian and E'
        ' across it.
        dblN_Prime = dblRb - dblNorth + dblN0
        dblE_Prime = dblEast - dblE0
        ' atan of E'/N' gives the angle from the origin meridian; dividing by the cone constant
        ' turns it back into a longitude difference.
        dblGamma = Math.Atan(dblE_Prime / dblN_Prime)
        dblLambda = dblLambda0 - dblGamma / dblSinPhi0
        dblR = (dblN_Prime ^ 2 + dblE_Prime ^ 2) ^ 0.5
        ' This inverts R = K/exp(q·sinφ0) to recover the point's isometric latitude.
        dblQ = Math.Log(dblK / dblR) / dblSinPhi0

        'iterate for the sine of the latitude
        dblIter = 1
        ' The starting guess is tanh(q), which is the sine of latitude on a sphere, where the
        ' eccentricity terms are zero.
        dblSinPhi = (Math.Exp(2 * dblQ) - 1) / (Math.Exp(2 * dblQ) + 1)

        ' dblIter runs 1, 2, 3, so exactly three Newton steps are taken, with no convergence test.
        Do While dblIter < 4
            dblQa = 1 + dblEccen * dblSinPhi
            dblQb = 1 - dblEccen * dblSinPhi
            dblQc = 1 + dblSinPhi
            dblQd = 1 - dblSinPhi

            ' F1 is the isometric latitude of the current guess minus the target q, so it is zero
            ' at the solution.
            dblF1 = 0.5 * (Math.Log(dblQc / dblQd) - dblEccen * Math.Log(dblQa / dblQb)) - dblQ
            ' F2 is dq/d(sinφ) = 1/(1-s²) - e²/(1-e²s²), the slope used by the Newton step.
            dblF2 = 1 / (1 - dblSinPhi ^ 2) - dblEccen ^ 2 / (1 - dblEccen ^ 2 * dblSinPhi ^ 2)
            dblSinPhi += -dblF1 / dblF2
            dblIter = dblIter + 1
        Loop

        dblPhi = Math.Asin(dblSinPhi)

        'grid scale factor
        dblScaleFactor = (1 - dblEccen ^ 2 * dblSinPhi ^ 2) ^ 0.5
        ' Same scale formula as the forward routine. sinφ0 equals sin(dblPhiCentral) there,
        ' because dblPhiCentral = asin(sinφ0).
        dblScaleFactor = dblScaleFactor * (dblR * dblSinPhi0) / (SemiMajorAxis * Math.Cos(dblPhi))

        SPC_lat = Calcs.DEG(dblPhi)
        SPC_long = Calcs.DEG(dblLambda)
        SPC_converge = Calcs.DEG(dblGamma)
        SPC_gsf = dblScaleFactor

    End Function

    ''' <summary>
    ''' Oblique Mercator forward conversion. It maps the isometric latitude and a scaled longitude
    ''' difference to skew coordinates u (spm) and v (spn), then rotates these onto the grid. The
    ''' projection constants are fixed in the code and not read from the zone row, apart from
    ''' SPC_cm1, which sets the convergence offset. It sets SPC_n, SPC_e, SPC_converge and SPC_gsf,
    ''' and returns 0.
    ''' </summary>
    Public Function LLtoSPC_OM(ByVal Latitude As Double, ByVal Longitude As Double) As Double

        Dim SemiMajorAxis As Double = 6378137
        Dim dblAlpha As Double
        Dim SemiMinorAxis As Double = 6356752.3141403
        Dim dblNorthing, dblEasting, spl, spz, spm0, dblEccenSq, dblScaleFactor, ScaleAtOrigin, dblLambda, dblLambda0, dblEccen, dblNorthOrigin, dblEastOrigin, spx As Double
        Dim dblF As Double = (SemiMajorAxis - SemiMinorAxis) / SemiMajorAxis
        dblEccenSq = 2 * dblF - dblF ^ 2
        Dim dblPhi As Double = rad_dec_user(Latitude)
        dblLambda = rad_dec_user(Longitude)
        dblNorthOrigin = -SPC_gonorth
        dblEastOrigin = SPC_goeast
        Dim dblPhi0 As Double = rad_dec(SPC_golat)
        dblLambda0 = rad_dec(SPC_golong)
        ' The rotation subtracted from the skew convergence comes from SPC_cm1 as atan(-cm1).
        dblAlpha = Math.Atan(-SPC_cm1)
        ScaleAtOrigin = 1 - 1 / SPC_cm2
        dblEccen = Math.Sqrt(dblEccenSq)

        '------CONSTANTS for Alaska zone 1------------
        Dim spk0 As Double = 1.000296461404
        Dim spA_prime As Double = 0.004426833926
        Dim spr As Double = 6386186.73253
        Dim sps As Double = -0.327012955438
        Dim sfg As Double = 0.945019855334
        Dim spk As Double = 1.001558917662

        ' The longitude of the skew centre is given in decimal degrees here, not through rad_dec.
        Dim spgama As Double = Calcs.RAD(101.51383956)

        ' spm0 is the longitude difference from the skew centre, scaled by spk0.
        spm0 = (dblLambda - spgama) * spk0

        Dim dblGamma, spon As Double

        'isometric latitude
        Dim spseb As Double = 1 + dblEccen * Math.Sin(dblPhi)
        Dim spsec As Double = 1 - dblEccen * Math.Sin(dblPhi)
        Dim spsed As Double = 1 + Math.Sin(dblPhi)
        Dim speid As Double = 1 - Math.Sin(dblPhi)
        ' The same isometric latitude formula as the Lambert routines.
        spx = 0.5 * (Math.Log(spsed / speid) - dblEccen * Math.Log(spseb / spsec))

        ' spz and spl are sinh and cosh of the same argument, so spl² - spz² = 1.
        spz = hyp_sin(spk0 * spx + spA_prime)
        spl = hyp_cos(spk0 * spx + spA_prime)

        ' u comes from an arctangent and v from a logarithmic ratio, both scaled by spr.
        Dim spm As Double = spr * Math.Atan((spz * sfg - sps * Math.Sin(spm0)) / Math.Cos(spm0))
        Dim spn As Double = spr / 2 * Math.Log((spl - sps * spz - sfg * Math.Sin(spm0)) / _
            (spl + sps * spz + sfg * Math.Sin(spm0)))

        'rotate to grid coordinates
        dblNorthing = 0.8 * spm + 0.6 * spn - 5000000.0
        ' Together with the northing line above, this rotates (u, v) by a matrix with entries 0.8
        ' and 0.6; since 0.8² + 0.6² = 1, lengths are preserved. The grid offsets of -5,000,000
        ' and +5,000,000 are then added.
        dblEasting = -0.6 * spm + 0.8 * spn + 5000000.0

        'convergence
        spon = (sps - spz * sfg * Math.Sin(spm0)) / _
            (spl * sfg * Math.Cos(spm0))
        ' Convergence is the skew-grid angle minus the rotation dblAlpha.
        dblGamma = Math.Atan(spon) - dblAlpha

        'grid scale factor
        spon = dblEccenSq * Math.Sin(dblPhi) ^ 2
        spon = (1 - spon) ^ 0.5
        spon = spk * spon * Math.Cos(spm / spr)
        ' The grid scale is spk·√(1-e²sin²φ)·cos(u/spr)/(cosφ·cos spm0).
        dblScaleFactor = spon / (Math.Cos(dblPhi) * Math.Cos(spm0))

        ' Unit is set to 2 so that SPC_cnvtd converts the meter results into the EngMet unit.
        modQuads.Unit = 2
        SPC_n = SPC_cnvtd(dblNorthing)
        SPC_e = SPC_cnvtd(dblEasting)
        SPC_converge = Calcs.DEG(dblGamma)
        SPC_gsf = dblScaleFactor

    End Function


    ''' <summary>
    ''' Inverse hyperbolic cosine ln(f + √(f²-1)). Values below 1 give a negative square-root
    ''' argument and no real result.
    ''' </summary>
    Function inv_hyp_cos(ByVal f As Double) As Double

        Return Math.Log(f + (f ^ 2 - 1) ^ 0.5)

    End Function

    Function hyp_sin(ByVal f As Double) As Double
        ' This computes sinh(f) as (e^f - e^-f)/2. The base is held in an Object, so ^ is
        ' evaluated late-bound.
        Dim a As Object = Math.Exp(1)
        Return (a ^ f - a ^ -f) / 2

    End Function

    ''' <summary>
    ''' This computes cosh(f) as (e^f + e^-f)/2, the partner of hyp_sin. LLtoSPC_OM relies on the
    ''' pair having cosh² - sinh² = 1.
    ''' </summary>
    Function hyp_cos(ByVal f As Double) As Double
        Dim a As Object = Math.Exp(1)
        Return (a ^ f + a ^ -f) / 2

    End Function


    ''' <summary>
    ''' Oblique Mercator inverse. It converts inputs to meters, undoes the grid rotation, and
    ''' recovers the conformal latitude and then the geodetic latitude from the skew coordinates. It
    ''' then reruns the forward formulas at the found point to get convergence and scale. It sets
    ''' SPC_lat, SPC_long (decimal degrees), SPC_converge and SPC_gsf, and returns 0.
    ''' </summary>
    Public Function SPCtoLL_OM(ByVal inn As Double, ByVal ine As Double, ByVal inunit As Integer) As Double

        Dim SemiMajorAxis As Double = 6378137
        Dim dblAlpha As Double
        Dim SemiMinorAxis As Double = 6356752.3141403
        Dim spk0, spA_prime, spr, dblEast, sps, sfg, spk, spz, spl, spm0, dblNorth, dblQ, dblSinhV, dblCoshV, dblSinU, dblChi, dblEccenSq As Double
        Dim dblF As Double = (SemiMajorAxis - SemiMinorAxis) / SemiMajorAxis
        dblEccenSq = 2 * dblF - dblF ^ 2
        Dim speA27, speB27, speC27, speD27, dblScaleFactor, dblLambda, spgama As Double
        Dim dblEccen As Double = Math.Sqrt(dblEccenSq)

        ' These are series coefficients that turn conformal latitude into geodetic latitude; they
        ' are used once in the latitude step below.
        speA27 = 0.006686920927
        speB27 = 0.000052014584
        speC27 = 0.00000055443
        speD27 = 0.00000000682

        '------CONSTANTS for Alaska zone 1------------
        spk0 = 1.000296461404
        spA_prime = 0.004426833926
        spr = 6386186.73253
        sps = -0.327012955438
        sfg = 0.945019855334
        spk = 1.001558917662
        spgama = Calcs.RAD(101.51383956)

        ' This uses the same EngMet swap as SPCtoLL_TM. Inputs arrive in inunit units and become
        ' meters.
        Dim TempEng As Integer = modQuads.EngMet
        modQuads.EngMet = 2
        modQuads.Unit = inunit
        dblNorth = SPC_cnvtd(inn)
        dblEast = SPC_cnvtd(ine)
        modQuads.EngMet = TempEng

        Dim dblPhi, dblGamma, spTemp, spseb, spsec, spsed, speid As Double

        'rotate back to skew coordinates
        Dim dblU As Double = -0.6 * dblEast + 0.8 * dblNorth + 7000000.0
        ' With the U line above, this is the exact inverse of the forward rotation. From N = 0.8u
        ' + 0.6v - 5e6 and E = -0.6u + 0.8v + 5e6 follow u = 0.8N - 0.6E + 7e6 and v = 0.6N + 0.8E
        ' - 1e6.
        Dim dblV As Double = 0.8 * dblEast + 0.6 * dblNorth - 1000000.0

        dblSinhV = hyp_sin(dblV / spr)
        dblCoshV = hyp_cos(dblV / spr)
        dblSinU = Math.Sin(dblU / spr)

        spTemp = dblCoshV - dblSinhV * sps + sfg * dblSinU
        spTemp /= dblCoshV + dblSinhV * sps - sfg * dblSinU
        ' This undoes the forward step: half the log ratio minus spA_prime equals spk0 times the
        ' isometric latitude.
        spTemp = 0.5 * Math.Log(spTemp) - spA_prime
        ' Dividing by spk0 gives the isometric latitude. The next step's 2·atan((e^Q-1)/(e^Q+1))
        ' is 2·atan(tanh(Q/2)), which yields the conformal latitude.
        dblQ = spTemp / spk0

        'conformal latitude
        dblChi = 2 * Math.Atan((Math.Exp(dblQ) - 1) / (Math.Exp(dblQ) + 1))

        'geodetic latitude
        dblPhi = dblChi + Math.Sin(dblChi) * Math.Cos(dblChi) * (speA27 + speB27 * Math.Cos(dblChi) ^ 2 + speC27 * Math.Cos(dblChi) ^ 4 + speD27 * Math.Cos(dblChi) ^ 6)

        'longitude
        spTemp = (dblSinhV * sfg + dblSinU * sps) / Math.Cos(dblU / spr)
        spTemp = Math.Atan(spTemp)
        ' This inverts spm0 = (λ - spgama)·spk0 from the forward routine.
        dblLambda = spgama - 1 / spk0 * spTemp

        'forward computation for convergence and scale
        spm0 = (dblLambda - spgama) * spk0

        ' From here the forward routine's steps are repeated at the recovered point. dblU, dblV,
        ' dblNorth and dblEast are overwritten and serve only the convergence and scale below.
        spseb = 1 + dblEccen * Math.Sin(dblPhi)
        spsec = 1 - dblEccen * Math.Sin(dblPhi)
        spsed = 1 + Math.Sin(dblPhi)
        speid = 1 - Math.Sin(dblPhi)
        dblQ = 0.5 * (Math.Log(spsed / speid) - dblEccen * Math.Log(spseb / spsec))

        spz = hyp_sin(spk0 * dblQ + spA_prime)
        spl = hyp_cos(spk0 * dblQ + spA_prime)

        dblU = spr * Math.Atan((spz * sfg - sps * Math.Sin(spm0)) / Math.Cos(spm0))
        dblV = spr / 2 * Math.Log((spl - sps * spz - sfg * Math.Sin(spm0)) / (spl + sps * spz + sfg * Math.Sin(spm0)))

        dblNorth = 0.8 * dblU + 0.6 * dblV - 5000000.0
        dblEast = -0.6 * dblU + 0.8 * dblV + 5000000.0

        ' This inverse takes its rotation from asin(-0.6). The forward routine takes it from
        ' SPC_cm1, so the two convergence values come from separate sources.
        dblAlpha = Math.Asin(-0.6)

        'convergence
        spTemp = (sps - spz * sfg * Math.Sin(spm0)) / (spl * sfg * Math.Cos(spm0))
        ' The skew-grid angle minus the rotation gives the meridian convergence.
        dblGamma = Math.Atan(spTemp) - dblAlpha

        'grid scale factor
        spTemp = dblEccenSq * Math.Sin(dblPhi) ^ 2
        spTemp = (1 - spTemp) ^ 0.5
        spTemp = spk * spTemp * Math.Cos(dblU / spr)
        dblScaleFactor = spTemp / (Math.Cos(dblPhi) * Math.Cos(spm0))

        ' The outputs are in decimal degrees from Calcs.DEG, whatever the user's DMS setting.
        SPC_lat = Calcs.DEG(dblPhi)
        SPC_long = Calcs.DEG(dblLambda)
        SPC_converge = Calcs.DEG(dblGamma)
        SPC_gsf = dblScaleFactor

    End Function

    ''' <summary>
    ''' Opens SPCTable.cdb in the application folder and loads every row of table SPC into dbRSSPC.
    ''' It must run before SPC_GetZones or SPC_Select. There is no ORDER BY, so the row order is
    ''' whatever the query returns, and both routines use that same order.
    ''' </summary>
    Public Sub OpenSPC()
        Dim SPCPath As String = DaltaDex.ASprite.Utility.AppPath + "\SPCTable.cdb"
        dbCNSPC = New InTheHand.Data.Adoce.AdoceConnection
        dbRSSPC = New InTheHand.Data.Adoce.Recordset

        dbCNSPC.Open(SPCPath)
        ' The recordset uses optimistic locking, but this module only reads from it.
        dbRSSPC.Open("SELECT * FROM SPC", dbCNSPC, InTheHand.Data.Adoce.LockType.Optimistic, CommandType.Text)
    End Sub

    ''' <summary>
    ''' Releases the recordset and then the connection.
    ''' </summary>
    Public Sub CloseSPC()
        ' Errors are ignored, so this may be called even if OpenSPC never ran or the objects are
        ' already closed.
        On Error Resume Next

        dbRSSPC.Close()
        dbCNSPC.Close()
        On Error GoTo 0

    End Sub

End Module
