' Stand-in for GpsToolsNETcf, the licensed NMEA GPS parser of the Compact Framework, which can't be
' had here. Only the members the program calls. The licence stays in force: no key is valid, so
' the port can't be enabled. Behind it, ReadNmea turns NMEA 0183 sentences into the parser's events.

''' <summary>The licence key the program sets. No key is valid in this stand-in.</summary>
Public Class License
    Friend Shared Key As String = ""

    Public WriteOnly Property LicenseKey() As String
        Set(ByVal Value As String)
            Key = Value
        End Set
    End Property
End Class

Public Class NmeaSentence
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ComStatus
    Implements IDisposable
    Public ReadOnly ValidNmea As Boolean

    Friend Sub New(ByVal bValid As Boolean)
        ValidNmea = bValid
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>Latitude and longitude in radians, south and west negative; altitude in metres.</summary>
Public Class Position
    Implements IDisposable
    Public ReadOnly LatitudeRads, LongitudeRads As Double
    Private ReadOnly m_dAltitude As Double

    Friend Sub New(ByVal dLat As Double, ByVal dLon As Double, ByVal dAlt As Double)
        LatitudeRads = dLat * Math.PI / 180
        LongitudeRads = dLon * Math.PI / 180
        m_dAltitude = dAlt
    End Sub

    ''' <summary>Unit 1 is metres, any other feet.</summary>
    Public Function Altitude(ByVal iUnit As Integer) As Double
        Return If(iUnit = 1, m_dAltitude, m_dAltitude / 0.3048)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>A position fix; FixType 2 is 2-D and 3 is 3-D, as the last GSA sentence said.</summary>
Public Class GpsFix
    Implements IDisposable
    Public ReadOnly Position As Position
    Public ReadOnly FixType As Integer

    Friend Sub New(ByVal pos As Position, ByVal iFixType As Integer)
        Position = pos
        FixType = iFixType
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class Movement
    Implements IDisposable
    Public ReadOnly Heading, MagneticVariation As Double
    Private ReadOnly m_dKnots As Double

    Friend Sub New(ByVal dKnots As Double, ByVal dHeading As Double, ByVal dVariation As Double)
        m_dKnots = dKnots
        Heading = dHeading
        MagneticVariation = dVariation
    End Sub

    ''' <summary>Unit 2 is km/h, 3 is mph, any other knots.</summary>
    Public Function Speed(ByVal iUnit As Integer) As Double
        Select Case iUnit
            Case 2 : Return m_dKnots * 1.852
            Case 3 : Return m_dKnots * 1.852 / 1.609344
            Case Else : Return m_dKnots
        End Select
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class Satellite
    Implements IDisposable
    Public ID As Integer
    Public Elevation, Azimuth, SNR As Double

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>The satellites in view, numbered from 1.</summary>
Public Class Satellites
    Implements IDisposable
    Private ReadOnly m_Sats As List(Of Satellite)

    Friend Sub New(ByVal sats As List(Of Satellite))
        m_Sats = sats
    End Sub

    Public ReadOnly Property Count() As Short
        Get
            Return CShort(m_Sats.Count)
        End Get
    End Property

    Public Function Item(ByVal Index As Short) As Satellite
        Return m_Sats(Index - 1)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>
''' Raises an event for each NMEA sentence it reads, on the thread that created it. No serial port
''' is opened: enabling it needs a valid licence, and there is none.
''' </summary>
Public Class NmeaParser
    Implements IDisposable

    Public Event OnComStatus(ByVal objComStatus As ComStatus)
    Public Event OnGpsFix(ByVal objFix As GpsFix)
    Public Event OnMovement(ByVal objMove As Movement)
    Public Event OnSatellites(ByVal objSatellites As Satellites)
    Public Event Generic(ByVal objSentence As NmeaSentence)

    Public ComPort As Short
    Public BaudRate As Integer
    Private m_bPortEnabled, m_bValidSeen As Boolean
    Private m_iFixType As Integer
    Private m_Sats As New List(Of Satellite)
    Private ReadOnly m_Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    Private ReadOnly m_Culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

    Public Property PortEnabled() As Boolean
        Get
            Return m_bPortEnabled
        End Get
        Set(ByVal Value As Boolean)
            If Value Then Throw New InvalidOperationException("The GPS licence key """ & License.Key & """ is not valid.")
            m_bPortEnabled = False
        End Set
    End Property

    ''' <summary>Reads NMEA text, one sentence a line; sentences with a bad checksum are skipped.</summary>
    Friend Sub ReadNmea(ByVal sText As String)
        For Each sLine As String In sText.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim iStar As Integer = sLine.LastIndexOf("*"c)
            If Not sLine.StartsWith("$") OrElse iStar < 0 Then Continue For
            Dim iSum As Integer = 0
            For Each c As Char In sLine.Substring(1, iStar - 1)
                iSum = iSum Xor AscW(c)
            Next
            If sLine.Substring(iStar + 1).Trim <> iSum.ToString("X2") Then Continue For
            Dim sField() As String = sLine.Substring(1, iStar - 1).Split(","c)
            If Not m_bValidSeen Then
                m_bValidSeen = True
                Raise(Sub() RaiseEvent OnComStatus(New ComStatus(True)))
            End If
            Raise(Sub() RaiseEvent Generic(New NmeaSentence))
            Select Case Mid(sField(0), 3)
                Case "GGA"
                    If Number(sField(6)) > 0 Then
                        Dim pos As New Position(Angle(sField(2), sField(3)), Angle(sField(4), sField(5)), Number(sField(9)))
                        Raise(Sub() RaiseEvent OnGpsFix(New GpsFix(pos, m_iFixType)))
                    End If
                Case "GSA"
                    m_iFixType = CInt(Number(sField(2)))
                Case "RMC"
                    Dim dVariation As Double = If(sField(11) = "W", -Number(sField(10)), Number(sField(10)))
                    Raise(Sub() RaiseEvent OnMovement(New Movement(Number(sField(7)), Number(sField(8)), dVariation)))
                Case "VTG"
                    Raise(Sub() RaiseEvent OnMovement(New Movement(Number(sField(5)), Number(sField(1)), 0)))
                Case "GSV"
                    If sField(2) = "1" Then m_Sats = New List(Of Satellite)
                    For i As Integer = 4 To sField.Length - 4 Step 4
                        m_Sats.Add(New Satellite With {.ID = CInt(Number(sField(i))), .Elevation = Number(sField(i + 1)), .Azimuth = Number(sField(i + 2)), .SNR = Number(sField(i + 3))})
                    Next
                    Dim sats As New Satellites(m_Sats)
                    If sField(1) = sField(2) Then Raise(Sub() RaiseEvent OnSatellites(sats))
            End Select
        Next
    End Sub

    Private Function Number(ByVal s As String) As Double
        Dim d As Double
        Double.TryParse(s, Globalization.NumberStyles.Float, m_Culture, d)
        Return d
    End Function

    ''' <summary>An NMEA ddmm.mmmm or dddmm.mmmm angle in degrees, negative to the south and west.</summary>
    Private Function Angle(ByVal s As String, ByVal sHemisphere As String) As Double
        Dim d As Double = Number(s)
        d = Math.Floor(d / 100) + (d Mod 100) / 60
        Return If(sHemisphere = "S" OrElse sHemisphere = "W", -d, d)
    End Function

    Private Sub Raise(ByVal Handler As Action)
        If m_Context Is Nothing Then
            Handler()
        Else
            m_Context.Send(Sub(o) Handler(), Nothing)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_bPortEnabled = False
    End Sub
End Class
