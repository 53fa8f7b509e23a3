''' <summary>
''' The channel computation as DatenDarstellen runs it on each timer tick.
''' </summary>
Public Class BerechnungTests
    Inherits ProgrammTest

    Private ReadOnly Debug As New RawDataFrm

    ''' <summary>
    ''' Feeds one binary frame: O2 in tenths, CO, gas temperature, NO, NO2, CxHy and EXT-7.
    ''' </summary>
    Private Sub Empfange(ByVal O2 As Integer, ByVal CO As Integer, ByVal TGas As Integer, ByVal NO As Integer, ByVal NO2 As Integer, ByVal CxHy As Integer, ByVal EXT7 As Integer)
        ' Word k + 1 of the frame is Felder(k), so O2 is word 1, NO word 9, NO2 word 11, CxHy word
        ' 12 and EXT-7 word 38.
        Dim Felder(37) As Integer
        Felder(0) = O2 : Felder(1) = CO : Felder(2) = TGas : Felder(8) = NO : Felder(10) = NO2 : Felder(11) = CxHy : Felder(37) = EXT7
        RS232Buffer = BinaerRahmen(Felder)
        Tick(Debug)
    End Sub

    <Fact>
    Public Sub Rahmen_GibtAbgeleiteteKanaeleMitO2Bezug()
        O2Reference = 3
        Empfange(200, 100, 0, 1, 5, 30, 7)

        Dim Kanaele() As Integer = {COMGO2Kanal, COPPMO2Kanal, NOMGO2Kanal, NOXPPMKanal, NOXMGKanal, CXHYMGO2Kanal, CXHYPPMO2Kanal, EXT7Kanal}
        ' With O2 at 20.0 and reference 3, CO 100 gives 1800 referenced ppm (100 × 18) and 2250
        ' referenced mg (1800 × 1.25, the same ratio as CO 100 to COMG 125).
        Assert.Equal({2250, 1800, 24, 6, 12, 1085, 540, 7}, Kanaele.Select(Function(k) Kanaldaten(k).Numerisch).ToArray())
        Assert.True(Kanaele.All(Function(k) Kanaldaten(k).Gueltig))
        Assert.Equal("7", Debug.DataGridView1.Rows(EXT7Kanal).Cells(3).Value.ToString().Trim())
    End Sub

    <Fact>
    Public Sub O2Von21Prozent_MachtBezogeneKanaeleUngueltig()
        Empfange(210, 100, 0, 50, 5, 30, 0)

        Dim Bezogen() As Integer = {COMGO2Kanal, COPPMO2Kanal, NOMGO2Kanal, NOPPMO2Kanal, NO2MGO2Kanal, NO2PPMO2Kanal, NOXPPMO2Kanal, NOXMGO2Kanal, SO2MGO2Kanal, SO2PPMO2Kanal, CXHYMGO2Kanal, CXHYPPMO2Kanal}
        ' At 21.0 % O2, every O2-referenced channel is invalid and 0, while the plain ones stay
        ' valid. NOMG 67 comes from NO 50.
        Assert.True(Bezogen.All(Function(k) Not Kanaldaten(k).Gueltig AndAlso Kanaldaten(k).Numerisch = 0))
        Assert.True(Kanaldaten(COMGKanal).Gueltig)
        Assert.Equal(67, Kanaldaten(NOMGKanal).Numerisch)
    End Sub

    <Fact>
    Public Sub NO2Berechnet_NimmtFuenfProzentVonNO()
        NO2Calculated = True
        Empfange(105, 0, 0, 70, 0, 0, 0)
        NO2Calculated = False

        ' NO 70 × 5 % = 3.5 shows as 4 and is valid although the frame's NO2 word is 0. NOx then
        ' becomes 70 + 4 = 74.
        Assert.Equal(4, Kanaldaten(NO2Kanal).Numerisch)
        Assert.True(Kanaldaten(NO2Kanal).Gueltig)
        Assert.Equal(74, Kanaldaten(NOXPPMKanal).Numerisch)
    End Sub

    <Fact>
    Public Sub CelsiusToFahrenheit_RechnetGasUndRaumtemperaturEinmalUm()
        CelsiusToFahrenheit = True
        RS232Buffer = BinaerRahmen(105, 0, 100, 0, 0, 0, 0, 200)
        Tick(Debug)
        ' The second tick finds the buffer empty, so the already converted values must stay 212
        ' and 68 rather than being converted again.
        Tick(Debug)
        CelsiusToFahrenheit = False

        Assert.Equal({"212", "68"}, {Kanaldaten(TGasKanal).Anzeige, Kanaldaten(TRaumKanal).Anzeige})
    End Sub

    <Fact>
    Public Sub Mittelwert_ZeigtLaufendenMittelwertUndBeginntNachFehlerNeu()
        MeanValue = True
        Empfange(105, 100, 0, 0, 0, 0, 0)
        Empfange(105, 110, 0, 0, 0, 0, 0)
        Assert.Equal("77.5", Kanaldaten(COKanal).Anzeige)

        ' A frame with only the O2 word counts as the error after which averaging starts over.
        RS232Buffer = "FFFF0069FFFF"
        Tick(Debug)
        Empfange(105, 120, 0, 0, 0, 0, 0)
        MeanValue = False
        Assert.Equal("40.0", Kanaldaten(COKanal).Anzeige)
    End Sub
End Class
