''' <summary>
''' Live receive through RawDataFrm's timer tick, with RS232Buffer holding the hex text that
''' MainFrm.SerialPort1_DataReceived makes of the bytes.
''' </summary>
Public Class EmpfangTests
    Inherits ProgrammTest

    Private ReadOnly Debug As New RawDataFrm

    <Fact>
    Public Sub Binaerrahmen_GibtKanaeleUndAbgeleiteteWerte()
        ' The tick consumes the whole buffer. COMG 125 equals CO 100 × 1.25, and NOx 55 is NO 50
        ' plus NO2 5.
        RS232Buffer = BinaerRahmen(105, 100, 180, 200, 925, 81, 0, 215, 50, 20, 5, 30)
        Tick(Debug)

        Assert.Equal("", RS232Buffer)
        Assert.Equal({"10.5", "100", "180", "2.00", "92.5", "8.1", "22", "50", "20", "5", "30"}, Enumerable.Range(1, 11).Select(Function(k) Kanaldaten(k).Anzeige).ToArray())
        Assert.True(Enumerable.Range(1, 11).All(Function(k) Kanaldaten(k).Gueltig))
        Assert.Equal("7.5", Kanaldaten(VerlusteKanal).Anzeige)
        Assert.Equal(125, Kanaldaten(COMGKanal).Numerisch)
        Assert.Equal(55, Kanaldaten(NOXPPMKanal).Numerisch)
        ' Display slot 1 takes O2's text in the same tick.
        Assert.Equal("10.5", AnzeigeKanaldaten(1).Anzeige)
    End Sub

    <Fact>
    Public Sub AsciiRahmen_GibtKanaeleUndAbgeleiteteWerte()
        ReceiveASCIIMode = True
        Dim Felder As String = String.Concat({105, 100, 50, 5, 180, 21, 1, 0, 0, 0, 0, 0, 0, 20, 81, 925}.Select(Function(w) w.ToString().PadLeft(5)))
        ' An ASCII frame is CRLF, a 9-wide first field, sixteen 5-wide fields and CRLF, passed in
        ' as hex text just like binary bytes.
        RS232Buffer = HexText(Text.Encoding.ASCII.GetBytes(vbCrLf & "        1" & Felder & vbCrLf))
        Tick(Debug)
        ReceiveASCIIMode = False

        Assert.Equal("", RS232Buffer)
        Assert.Equal({"10.5", "100", "180", "2.00", "92.5", "8.1", "21", "50", "20", "5"}, Enumerable.Range(1, 10).Select(Function(k) Kanaldaten(k).Anzeige).ToArray())
        Assert.True(Kanaldaten(4).Gueltig)
        Assert.Equal(1, Kanaldaten(EXT1Kanal).Numerisch)
        ' The third field, 50, appears on channel 8, and NOMG 67 comes from it.
        Assert.Equal(67, Kanaldaten(NOMGKanal).Numerisch)
    End Sub

    <Fact>
    Public Sub Timeout_MachtKanaeleUngueltigUndMeldetEinmal()
        RS232Buffer = BinaerRahmen(105, 100)
        Tick(Debug)
        ' Pushes LastValid back past TimeDataValid seconds, so the next tick times out. The extra
        ' tick must not log the timeout a second time.
        Debug.GetType().GetField("LastValid", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Debug, Now.AddSeconds(-TimeDataValid - 1))
        Tick(Debug)
        Tick(Debug)

        Assert.Single(Debug.ListBox1.Items)
        Assert.EndsWith("Timeout : Receiving no data", Debug.ListBox1.Items(0).ToString())
        Assert.True(Kanaldaten.All(Function(k) Not k.Gueltig))
        Assert.Equal(0, Kanaldaten(COKanal).Numerisch)
    End Sub

    <Fact>
    Public Sub Demomodus_SpieltDemodatenZeilenweiseUndVonVorn()
        Dim Zeilen() As String = IO.File.ReadAllLines(Demodateiname)
        ' Reads O2 from the demo line's four hex digits at offset 20. CO follows at offset 24.
        Dim O2 = Function(Zeile As String) Convert.ToInt32(Zeile.Substring(20, 4), 16)
        DemoMode = True
        Tick(Debug)
        Assert.Equal(O2(Zeilen(0)), Kanaldaten(O2Kanal).Numerisch)
        Tick(Debug)
        Assert.Equal(O2(Zeilen(1)), Kanaldaten(O2Kanal).Numerisch)
        Assert.Equal(Convert.ToInt32(Zeilen(1).Substring(24, 4), 16), Kanaldaten(COKanal).Numerisch)
        For i As Integer = 3 To Zeilen.Length + 2
            Tick(Debug)
        Next
        DemoMode = False

        Assert.Equal(O2(Zeilen(0)), Kanaldaten(O2Kanal).Numerisch)
        Assert.True(Kanaldaten(O2Kanal).Gueltig)
    End Sub

    <Fact>
    Public Sub Debugfenster_ZeigtJedenKanalInDerTabelle()
        RS232Buffer = BinaerRahmen(105)
        Tick(Debug)

        ' One row per channel, 0 to MaxKanal, so row k is channel k.
        Assert.Equal(MaxKanal + 1, Debug.DataGridView1.Rows.Count)
        Dim Zeile = Debug.DataGridView1.Rows(O2Kanal).Cells.Cast(Of DataGridViewCell)().Take(7).Select(Function(c) c.Value.ToString().Trim()).ToArray()
        Assert.Equal({"1", "0069h", "105d", "10.5", "True", "O2", "%"}, Zeile)
        Assert.Equal("EXT-7", Debug.DataGridView1.Rows(EXT7Kanal).Cells(5).Value)
        Assert.Contains("Received Packets", Debug.Label4.Text)
    End Sub

    <Theory>
    <InlineData("ungerade Laenge", "FFFF000FFFFF00", False, "@F00")>
    <InlineData("beginnt mit F", "FFFFF0010069FFFF", False, "@")>
    <InlineData("nur eine Marke", "FFFF0069", False, "")>
    <InlineData("Paar nicht hex", "0D0A3130D50D0A", True, "")>
    Public Sub Dekoder_VerwirftFehlerhafteRahmen(ByVal Fall As String, ByVal Puffer As String, ByVal Ascii As Boolean, ByVal Rest As String)
        ReceiveASCIIMode = Ascii
        RS232Buffer = Puffer
        Tick(Debug)
        ReceiveASCIIMode = False

        ' Each bad buffer leaves a known rest. Odd length leaves "@F00", a stray F after the mark
        ' leaves "@", a lone mark is dropped, and a non-hex pair in ASCII mode empties the buffer.
        Assert.Equal(Rest, RS232Buffer)
        Assert.False(Kanaldaten(O2Kanal).Gueltig, Fall)
    End Sub
End Class
