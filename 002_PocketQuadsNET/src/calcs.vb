''' <summary>
''' Converts angles between decimal degrees, radians and degree-minute-second forms, converts
''' distances with factors picked by the shared Unit and EngMet values, and turns coordinate pairs
''' into an azimuth and a quadrant bearing. az also stores the straight-line distance between the
''' points in the shared gDist. AtoB formats its bearings through DMS, so the seconds precision of
''' every bearing follows the shared afxLng. For every pairing of Unit 1 to 4 with EngMet 1 to 3,
''' RevCnvt undoes CnvtD.
''' </summary>
Module Calcs
    Public Function DMS(ByVal DecDeg As Double) As String
        'Convert decimal degrees to degrees, decimal minutes and decimal seconds
        Dim strDeg, strMin, strDMS As String
        Dim intDeg, intMin As Double
        Dim dblSec As Double
        Dim strSec As String
        Dim sCode As String
        Dim strT As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim i As Integer
        
        Dim l As Integer
        ' Parts come from the absolute value and the sign returns only when the text is built,
        ' e.g. 12.5125 gives 12 degrees, Int(0.5125*60)=30 minutes and 45045-43200-1800=45
        ' seconds.
        intDeg = Int(Math.Abs(DecDeg))
        intMin = Int(((Math.Abs(DecDeg) - intDeg) * 60))
        dblSec = (3600 * System.Math.Abs(DecDeg)) - (3600 * intDeg) - (60 * intMin)
        intDeg = System.Math.Abs(intDeg): intMin = System.Math.Abs(intMin): dblSec = System.Math.Abs(dblSec)
        ' Seconds that round up to 60 at afxLng places carry into the minutes instead.
        If CDbl(FormatNumber(dblSec, afxLng, TriState.UseDefault, TriState.UseDefault, TriState.False)) >= 60 Then
            ' e.g. with afxLng = 2, a remainder of 59.996 seconds formats as 60.00, so seconds
            ' drop to 0 and minutes gain one.
            dblSec = 0 : intMin += 1
            If intMin = 60 Then intMin = 0 : intDeg += 1
        End If
        ' Wraps a full circle, so 359°59' with seconds rounding up is shown as 0 degrees.
        If intDeg = 360 Then intDeg = 0
        strDeg = intDeg: strMin = intMin
        dblSec = CDbl(FormatNumber(dblSec, afxLng, TriState.UseDefault, TriState.UseDefault, TriState.False))
        strSec = FormatNumber(dblSec, afxLng, TriState.UseDefault, TriState.UseDefault, TriState.False)
        ' Degrees are right-aligned to three characters, e.g. 5 becomes "  5", after which the
        ' next test no longer applies.
        If Len(strDeg) = 1 Then strDeg = "  " & strDeg
        If Len(strDeg) = 2 Then strDeg = " " & strDeg
        If Len(strMin) = 1 Then strMin = "0" & strMin
        l = InStr(strSec, ".")
        ' A single digit before the point, or a bare one-digit value, gets a leading zero: 5.25
        ' becomes "05.25".
        If l = 2 Or Len(strSec) = 1 Then strSec = "0" & strSec
        ' Only for five places is the fraction filled with trailing zeros to exactly five digits,
        ' or ".00000" added when no point appears.
        If afxLng = 5 Then
            l = InStr(strSec, ".")
            If l = 0 Then
                strSec = strSec & ".00000"
            ElseIf l > 0 Then
                i = Len(strSec) - l
                If i > 0 And i < 5 Then
                    strT.Append("0"c, 5 - i)
                    strSec = strSec & strT.ToString
                End If
            End If
        End If


        ' The sign comes from the original input, e.g. -12.5125 with afxLng = 2 gives "-
        ' 12°30'45.00" followed by a double quote.
        If DecDeg < 0 Then strDMS = "-" & strDeg & Chr(176) & strMin & "'" & strSec & Chr(34) Else strDMS = strDeg & Chr(176) & strMin & "'" & strSec & Chr(34)

        sCode = strDMS
        Return sCode
    End Function 'Double to DMS

    ''' <summary>
    ''' az relies on this to turn Math.Atan's radian result into degrees.
    ''' </summary>
    Public Function DEG(ByVal radin As Double) As Object
        'Convert Radians to Decimal Degrees
        DEG = (radin * (180 / PI))
    End Function

    Public Function RAD(ByVal degin As Double) As Object
        'Convert degree to radians
        RAD = (degin * (PI / 180))
    End Function

    ''' <summary>
    ''' Parses hyphen-separated degrees-minutes-seconds text, returning -1 for rejected input; every
    ''' accepted part is at least 0, so -1 is never a real result. Example: "12-30-45" has hyphens
    ''' at 3 and 6, giving 12 + 30/60 + 45/3600 = 12.5125.
    ''' </summary>
    Public Function ToDec(ByVal DMSInStr As String) As Double
        Dim strSec As String, strMin As String, strDeg As String
        Dim dblTmp As Double, dblTmp1 As Double, dblTmp2 As Double
        Dim i, j As Integer
        Dim temparray(2) As Integer
        Dim result As Double
        'If no input given, return with error
        If DMSInStr = "" Then
            ToDec = -1
            Exit Function
        End If

        ' i is the 1-based scan position and j the temparray slot for the next hyphen, so hyphen
        ' positions land in slots 1 and 2.
        i = 2 : j = 1
        'Initialize search location and count
        'Check for leading '-', return with error if found
        If Mid(DMSInStr, 1, 1) = "-" Then
            ToDec = -1
            Exit Function
        End If
        'Check for and locate two '-' characters

        Do
            If Mid(DMSInStr, i, 1) = "-" Then
                temparray(j) = i
                j += 1
            End If

            i += 1
            ' Because i advances before this test, a second hyphen in the last position also
            ' returns -1, so "12-30-" is rejected.
            If i > Len(DMSInStr) Then ToDec = -1 : Exit Function
        Loop While j <> 3
        'Extract components
        strSec = Mid(DMSInStr, temparray(2) + 1, Len(DMSInStr) - temparray(2))
        ' Val reads only a leading number, so trailing text is ignored and an empty piece reads as
        ' 0.
        dblTmp2 = Val(strSec)
        strMin = Mid(DMSInStr, temparray(1) + 1, temparray(2) - temparray(1) - 1)
        dblTmp1 = Val(strMin)
        strDeg = Mid(DMSInStr, 1, temparray(1) - 1)
        dblTmp = Val(strDeg)
        'Perform check for invalid angle
        If dblTmp2 < 0 Or dblTmp2 > 59.99 Then ToDec = -1 : Exit Function
        If dblTmp1 < 0 Or dblTmp1 > 59 Then ToDec = -1 : Exit Function
        If dblTmp < 0 Or dblTmp > 359 Then ToDec = -1 : Exit Function
        'Convert
        result = dblTmp + (dblTmp1 / 60) + (dblTmp2 / 3600)
        Return result
    End Function

    ''' <summary>
    ''' Each branch uses the reciprocal of the matching CnvtD factor, e.g. Unit 4 with EngMet 3
    ''' multiplies by 66 there and divides by 66 here; unmatched codes return Nothing.
    ''' </summary>
    Public Function RevCnvt(ByVal dist As Double) As Object
        If EngMet = 1 Then
            If Unit = 1 Then
                RevCnvt = dist
            ElseIf Unit = 2 Then
                RevCnvt = dist * 0.3048
            ElseIf Unit = 3 Then
                RevCnvt = dist * 3937 * 0.3048 / 1200
            ElseIf Unit = 4 Then
                RevCnvt = dist * 3937 * 0.3048 / 79200
            End If

        ElseIf EngMet = 2 Then
            If Unit = 1 Then
                RevCnvt = dist / 0.3048
            ElseIf Unit = 2 Then
                RevCnvt = dist
            ElseIf Unit = 3 Then
                RevCnvt = dist * 3937 / 1200
            ElseIf Unit = 4 Then
                RevCnvt = dist * 3937 / 1200 / 66
            End If
        ElseIf EngMet = 3 Then
            If Unit = 1 Then
                RevCnvt = dist * 1200 / (3937 * 0.3048)
            ElseIf Unit = 2 Then
                RevCnvt = dist / (3937 / 1200)
            ElseIf Unit = 3 Then
                RevCnvt = dist
            ElseIf Unit = 4 Then
                RevCnvt = dist / 66
            End If
        End If

        Return RevCnvt
    End Function

    ''' <summary>
    ''' Factors combine 0.3048 metres per international foot, 1200/3937 metres per US survey foot
    ''' and 66 for Unit 4; unmatched codes return 0.
    ''' </summary>
    Public Function CnvtD(ByVal dist As Double) As Object
        Dim result As Double
        If Unit = 3 Then
            If EngMet = 1 Then
                result = 1200 * dist / (3937 * 0.3048)
            ElseIf EngMet = 2 Then
                result = dist * 1200 / 3937
            ElseIf EngMet = 3 Then
                result = dist
            End If
        ElseIf Unit = 2 Then
            If EngMet = 1 Then
                result = dist / 0.3048
            ElseIf EngMet = 2 Then
                result = dist
            ElseIf EngMet = 3 Then
                result = dist / (1200 / 3937)
            End If
        ElseIf Unit = 1 Then
            If EngMet = 1 Then
                result = dist
            ElseIf EngMet = 2 Then
                result = dist * 0.3048
            ElseIf EngMet = 3 Then
                result = dist * 3937 * 0.3048 / 1200
            End If
        ElseIf Unit = 4 Then
            If EngMet = 1 Then
                ' 1.000002000004 is 1200 / (3937 * 0.3048), the Unit 3, EngMet 1 ratio, here
                ' scaled by 66.
                result = 66 * dist * 1.000002000004
            ElseIf EngMet = 2 Then
                result = 66 * dist * 1200 / 3937
            ElseIf EngMet = 3 Then
                result = 66 * dist
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Azimuth from (a, b) to (c, d), measured from increasing first coordinate toward increasing
    ''' second: (0,0) to (1,1) gives 45.
    ''' </summary>
    Public Function az(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double) As Double
        Dim hangle2, faz As Double
        Dim gx As Double
        ' The 1e-9 nudge avoids dividing by zero; the arctangent then nears 90, so equal first
        ' coordinates give about 90 or 270, identical points 0, and gDist still uses c.
        If a = c Then
            gx = 0.000000001 + c
        Else : gx = c
        End If

        gDist = Math.Sqrt(Math.Pow((a - c), 2) + Math.Pow((b - d), 2))
        hangle2 = DEG(Math.Atan((b - d) / (a - gx)))

        ' Math.Atan spans only -90 to 90, so difference signs pick the quadrant: (0,0) to (-1,1)
        ' has Atan -45, gx < a and d >= b, giving 135.
        If gx >= a And d >= b Then
            faz = Math.Abs(hangle2)
        ElseIf gx >= a And d < b Then
            faz = 360 - Math.Abs(hangle2)
        ElseIf gx < a And d >= b Then
            faz = 180 - Math.Abs(hangle2)
        Else : faz = 180 + Math.Abs(hangle2)
        End If

        Return faz
    End Function

    ''' <summary>
    ''' Quadrant bearing from north or south toward east or west, e.g. 135 gives S, DMS(45), E;
    ''' boundaries fall low, so 180 gives S 0 E.
    ''' </summary>
    Public Function AtoB(ByVal az As Double) As String
        Dim btoa As String
        If az <= 90 Then
            btoa = "N " & DMS(az) & " E"
        ElseIf az <= 180 Then
            btoa = "S " & DMS((180 - az)) & " E"
        ElseIf az <= 270 Then
            btoa = "S " & DMS((az - 180)) & " W"
        Else : btoa = "N " & DMS((360 - az)) & " W"
        End If

        Return btoa
    End Function
End Module
