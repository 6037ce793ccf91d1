''' <summary>
''' Round-trips each listed latitude and longitude through SPCStart for a zone chosen with
''' SPC_Select, first to grid (mode 1) and back (mode 2), and requires the scale factor near 1 and
''' the result within six decimal places.
''' </summary>
Public Class ZoneTests
    Public Sub New()
        App.Start()
    End Sub

    ''' <summary>Each projection of the zone table, there and back through SPCStart.</summary>
    <Theory>
    <InlineData(12, 45.55, 111.56)>
    <InlineData(61, 57.5, 134.5)>
    <InlineData(61, 57.5, 134.5, 1)>
    <InlineData(62, 43.6, 112.1)>
    <InlineData(63, 46.6, 111.5)>
    Public Sub ZonesConvertLatitudeAndLongitudeThereAndBack(ByVal iZone As Integer, ByVal dLat As Double, ByVal dLong As Double, Optional ByVal iUnit As Integer = 2)
        Ui(Sub()
               ' EngMet, IsDDMMSS and the selected zone are shared state, so they are set for the
               ' test and put back afterwards, the zone from formSettings.Combo2.
               Dim iEngMet As Integer = EngMet
               EngMet = iUnit
               SPC_Select(iZone)
               IsDDMMSS = False
               SPCStart(1, dLat, dLong, EngMet)
               Assert.InRange(SPC_gsf, 0.999, 1.001)
               SPCStart(2, SPC_n, SPC_e, EngMet)
               IsDDMMSS = True
               EngMet = iEngMet
               Assert.Equal(dLat, SPC_lat, 6)
               Assert.Equal(dLong, SPC_long, 6)
               SPC_Select(formSettings.Combo2.SelectedIndex)
           End Sub)
    End Sub
End Class
