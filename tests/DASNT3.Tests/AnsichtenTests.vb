''' <summary>
''' The four views, painted into a bitmap through their own paint handlers after the display slots
''' are filled, and the process chart's logging, save, load and export.
''' </summary>
Public Class AnsichtenTests
    Inherits ProgrammTest

    ''' <summary>
    ''' Paints a view off screen. A bitmap the size of Absender's client area gets a Graphics, and
    ''' the named private paint handler is called through Rufe with Absender as sender, so it draws
    ''' just as it would on screen. The Graphics is disposed before the bitmap is returned, and the
    ''' caller owns the bitmap.
    ''' </summary>
    Private Shared Function Male(ByVal Ansicht As Control, ByVal Handler As String, ByVal Absender As Control) As Bitmap
        Dim Bild As New Bitmap(Absender.ClientSize.Width, Absender.ClientSize.Height)
        Using g As Graphics = Graphics.FromImage(Bild)
            Rufe(Ansicht, Handler, Absender, New PaintEventArgs(g, Absender.ClientRectangle))
        End Using
        Return Bild
    End Function

    ''' <summary>
    ''' Counts only exact ARGB matches. Comparing ToArgb values avoids Color equality, which also
    ''' compares names, so Color.Red would not equal an unnamed colour with the same value.
    ''' </summary>
    Private Shared Function Pixel(ByVal Bild As Bitmap, ByVal Farbe As Color) As Integer
        Dim Anzahl As Integer
        For x As Integer = 0 To Bild.Width - 1
            For y As Integer = 0 To Bild.Height - 1
                If Bild.GetPixel(x, y).ToArgb() = Farbe.ToArgb() Then Anzahl += 1
            Next
        Next
        Return Anzahl
    End Function

    ''' <summary>
    ''' The topmost row of the first bar's solid top.
    ''' </summary>
    Private Shared Function Oberkante(ByVal Bild As Bitmap) As Integer
        ' Scans column x = 40 from the top down and returns the first red row. First throws if
        ' that column has no red at all, so a missing bar fails the test instead of yielding a
        ' row.
        Return Enumerable.Range(0, Bild.Height).First(Function(y) Bild.GetPixel(40, y).ToArgb() = Color.Red.ToArgb())
    End Function

    ''' <summary>
    ''' Fills slot Platz with a red O2 channel whose maximum is 20, so a value of 20 is full scale.
    ''' Anzeige is the slot's text and Wert its number, and the tests set both.
    ''' </summary>
    Private Shared Sub Fuelle(ByVal Platz As Integer, ByVal Anzeige As String, ByVal Wert As Double)
        AnzeigeKanaldaten(Platz).Bezeichnung = "O2"
        AnzeigeKanaldaten(Platz).Einheit = "%"
        AnzeigeKanaldaten(Platz).Anzeige = Anzeige
        AnzeigeKanaldaten(Platz).AnzeigeNumerisch = Wert
        AnzeigeKanaldaten(Platz).MaxWert = 20
        AnzeigeKanaldaten(Platz).Farbe = Color.Red
    End Sub

    <Fact>
    Public Sub Uebersicht_ZeigtJedenKanalMitWert()
        ' Only EXT-7's text changes between the two paintings, so every pixel that differs belongs
        ' to that channel's value.
        Dim Ansicht As New View1Frm With {.ClientSize = New Size(600, 273)}
        Kanaldaten(EXT7Kanal).Anzeige = "0"
        Dim Vorher As Bitmap = Male(Ansicht, "View1Frm_Paint", Ansicht)
        Kanaldaten(EXT7Kanal).Anzeige = "88888"
        Dim Nachher As Bitmap = Male(Ansicht, "View1Frm_Paint", Ansicht)

        ' If no pixel differs, Min throws on the empty sequence, so the test also fails when the
        ' value is not drawn at all.
        Dim Unterschiede = From x In Enumerable.Range(0, 600) From y In Enumerable.Range(0, 273) Where Vorher.GetPixel(x, y) <> Nachher.GetPixel(x, y) Select x
        ' The leftmost change lies right of x = 300, the middle of the 600-pixel width.
        Assert.True(Unterschiede.Min() > 300, "EXT-7 steht in der rechten Spalte")
    End Sub

    <Fact>
    Public Sub Grossanzeige_ZeigtSiebenSegmentWertDesPlatzes()
        Dim Ansicht As New View2Frm
        Fuelle(1, "8", 8)
        Dim Acht As Integer = Pixel(Male(Ansicht, "Button1_Paint", Ansicht.Button1), Color.Red)
        Fuelle(1, "1", 1)
        Dim Eins As Integer = Pixel(Male(Ansicht, "Button1_Paint", Ansicht.Button1), Color.Red)

        ' An 8 lights all seven segments and a 1 only two, so the 8 must give well over twice the
        ' red pixels. Eins > 0 checks that the 1 is drawn at all.
        Assert.True(Eins > 0 AndAlso Acht > 2 * Eins, Acht & " / " & Eins)
    End Sub

    <Fact>
    Public Sub Balkengrafik_ZeigtBalkenBisZumMaximalwert()
        Dim Ansicht As New View3Frm
        ' All eight slots at zero give the baseline top edge of the first bar.
        For Platz As Integer = 1 To 8
            Fuelle(Platz, "0", 0)
        Next
        Dim Leer As Integer = Oberkante(Male(Ansicht, "View3Frm_Paint", Ansicht))
        Fuelle(1, "20", 20)
        Dim Voll As Integer = Oberkante(Male(Ansicht, "View3Frm_Paint", Ansicht))

        ' Smaller y is higher on screen, so the full bar's top must sit more than 200 rows above
        ' the empty one.
        Assert.True(Voll < Leer - 200, Voll & " / " & Leer)
    End Sub
    ''' <summary>
    ''' A process chart over slots filled by one tick of the debug window's timer.
    ''' </summary>
    Private Shared Function Prozessgrafik() As View4Frm
        ' One tick of a fresh debug window decodes RS232Buffer and fills the display slots before
        ' the chart is created. The chart is shown because Button.PerformClick clicks only a
        ' button that can be selected, which needs its form visible.
        Tick(New RawDataFrm)
        Dim Grafik As New View4Frm
        Grafik.Show()
        Return Grafik
    End Function

    ''' <summary>
    ''' Calls the data timer handler directly, so each call adds one point with this Y to the first
    ''' curve, as the tests assert, whether the timer is enabled or not.
    ''' </summary>
    Private Shared Sub Logge(ByVal Grafik As View4Frm, ByVal O2 As Double)
        AnzeigeKanaldaten(1).AnzeigeNumerisch = O2
        Rufe(Grafik, "DataTimer_Tick", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Prozessgrafik_LogtStartStopLoeschenUndSchaltetKurven()
        Dim Grafik As View4Frm = Prozessgrafik()
        Logge(Grafik, 10.5)
        Logge(Grafik, 11)
        ' This is the chart's own list object, so the later clear by Button5 shows up in it.
        Dim Liste As ZedGraph.PointPairList = Feld(Grafik, "Kanal1Datenliste")
        Assert.Equal({10.5, 11.0}, Liste.Select(Function(p) p.Y).ToArray())

        Grafik.Button2.PerformClick()
        Assert.False(Grafik.DataTimer.Enabled)
        Grafik.Button1.PerformClick()
        Assert.True(Grafik.DataTimer.Enabled)

        ' Per the asserts, button index 3 toggles CurveList(2), and a second click makes the curve
        ' visible again.
        Dim Knoepfe() As Button = Feld(Grafik, "Btn")
        Knoepfe(3).PerformClick()
        Assert.False(Grafik.ZedGraphControl1.GraphPane.CurveList(2).IsVisible)
        Knoepfe(3).PerformClick()
        Assert.True(Grafik.ZedGraphControl1.GraphPane.CurveList(2).IsVisible)

        ' Button5 empties the logged points but keeps all eight curves.
        Grafik.Button5.PerformClick()
        Assert.Empty(Liste)
        Assert.Equal(8, Grafik.ZedGraphControl1.GraphPane.CurveList.Count)
    End Sub

    <Fact>
    Public Sub Prozessgrafik_FolgtSetupYAchseUndZeitfenster()
        Dim Grafik As View4Frm = Prozessgrafik()
        ' The setup flags take effect only when DisplayTimer_Tick runs.
        GrphLegend = True
        GrphSymbols = True
        GrphSmoothing = True
        ' Index 2 puts gas temperature on the Y axis with maximum 200, and a track bar value of
        ' 500 shows up as an X span of 0.5.
        Grafik.ComboBox1.SelectedIndex = 2
        Grafik.TrackBar1.Value = 500
        Rufe(Grafik, "DisplayTimer_Tick", Nothing, EventArgs.Empty)

        Dim Flaeche As ZedGraph.GraphPane = Grafik.ZedGraphControl1.GraphPane
        Assert.True(Flaeche.Legend.IsVisible)
        Assert.Equal(ZedGraph.SymbolType.Diamond, CType(Flaeche.CurveList(1), ZedGraph.LineItem).Symbol.Type)
        Assert.True(CType(Flaeche.CurveList(7), ZedGraph.LineItem).Line.IsSmooth)
        Assert.Equal("Gastemp [°C]", Flaeche.YAxis.Title.Text)
        Assert.Equal(200, Flaeche.YAxis.Scale.Max)
        ' Compared to 6 decimal places because the span is a floating-point difference.
        Assert.Equal(0.5, Flaeche.XAxis.Scale.Max - Flaeche.XAxis.Scale.Min, 6)
    End Sub

    <Fact>
    Public Sub Prozessgrafik_SpeichertUndLaedtDasDatei()
        Dim Grafik As View4Frm = Prozessgrafik()
        Logge(Grafik, 10.5)
        Logge(Grafik, 12)
        ' Logging stops before the save because the modal dialog runs a message loop, in which an
        ' enabled data timer would keep adding points.
        Grafik.Button2.PerformClick()
        Dim Datei As String = IO.Path.Combine(Ordner, "grafik.das")
        IO.File.Delete(Datei)
        Grafik.SaveFileDialog1.FileName = Datei
        ' The answer is armed before the click because Button3 opens the modal save dialog and
        ' returns only once the dialog closes.
        Beantworte(Sub() Klicke("Save"))
        Grafik.Button3.PerformClick()
        ' Clearing before the load ensures that the points checked next come from the file.
        Grafik.Button5.PerformClick()

        Grafik.OpenFileDialog1.FileName = Datei
        Beantworte(Sub() Klicke("Open"))
        Grafik.Button4.PerformClick()

        Dim Kurve As ZedGraph.CurveItem = Grafik.ZedGraphControl1.GraphPane.CurveList(0)
        ' The loaded curve's label joins the channel name and unit.
        Assert.Equal("O2 %", Kurve.Label.Text)
        Assert.Equal({10.5, 12.0}, Enumerable.Range(0, Kurve.Points.Count).Select(Function(i) Kurve.Points(i).Y).ToArray())
        ' A third point after loading shows that the loaded list is the one that logging appends
        ' to.
        Logge(Grafik, 13)
        Assert.Equal(3, Kurve.Points.Count)

        ' Overwrites the file with a SOAP graph of another type. Loading it must raise
        ' SerializationException, which passes out through PerformClick.
        Using Fremd As New IO.FileStream(Datei, IO.FileMode.Create)
            Dim Soap As New Runtime.Serialization.Formatters.Soap.SoapFormatter
            Soap.Serialize(Fremd, New Collections.Specialized.StringCollection From {"O2"})
        End Using
        Beantworte(Sub() Klicke("Open"))
        Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() Grafik.Button4.PerformClick())
    End Sub

    <Fact>
    Public Sub Prozessgrafik_ExportiertXlsUndCsv()
        Dim Grafik As View4Frm = Prozessgrafik()
        Logge(Grafik, 10.5)
        Logge(Grafik, 11.5)
        Logge(Grafik, 12.5)
        Grafik.Button2.PerformClick()
        Dim Xls As String = IO.Path.Combine(Ordner, "export.xls")
        Dim Csv As String = IO.Path.Combine(Ordner, "export.csv")
        Dim Kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Export formats numbers by the current culture, so en-US gives the '.' decimals that the
        ' CSV checks expect. The old culture is put back afterwards.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        For Each Datei As String In {Xls, Csv}
            IO.File.Delete(Datei)
            ' ExportFilterIndex selects the format: 1 writes XLS and 2 writes CSV.
            ExportFilterIndex = If(Datei = Xls, 1, 2)
            Grafik.SaveFileDialog1.FileName = Datei
            Beantworte(Sub() Klicke("Save"))
            Grafik.Button6.PerformClick()
        Next
        Threading.Thread.CurrentThread.CurrentCulture = Kultur

        Dim Bytes() As Byte = IO.File.ReadAllBytes(Xls)
        ' An XLS starts with a BOF record (09 08, length 8) and ends with the EOF record 0A 00 00
        ' 00, as RegelnTests checks byte by byte.
        Assert.Equal(New Byte() {&H9, &H8, &H8, 0}, Bytes.Take(4).ToArray())
        Assert.Equal(New Byte() {&HA, 0, 0, 0}, Bytes.Skip(Bytes.Length - 4).ToArray())
        ' Code page 28591 maps each byte to the same code point, so a ° written as byte B0 reads
        ' back as U+00B0.
        Assert.Contains("Gastemp [" & ChrW(&HB0) & "C]", Text.Encoding.GetEncoding(28591).GetString(Bytes))
        ' Both sides become hyphenated hex, so Contains works as a byte search. Each byte is
        ' "XX-", so a match can only start on a byte boundary.
        Assert.Contains(BitConverter.ToString(BitConverter.GetBytes(12.5)), BitConverter.ToString(Bytes))
        ' A NUMBER record: 03 02, length 14, row 1, column 2 and a zero word, then the double. The
        ' first value 10.5 lands right of the two date and time columns.
        Dim ErsteZeile() As Byte = {&H3, &H2, &HE, 0, 1, 0, 2, 0, 0, 0}
        Assert.Contains(BitConverter.ToString(ErsteZeile.Concat(BitConverter.GetBytes(10.5)).ToArray()), BitConverter.ToString(Bytes))

        Dim Zeilen() As String = IO.File.ReadAllLines(Csv)
        Assert.StartsWith("Date;Time;O2 [%];CO [ppm];Gastemp [°C]", Zeilen(0))
        Assert.EndsWith(";10.5;0;0;0;0;0;0;0", Zeilen(1))
        ' Two date and time fields plus eight curve values give ten fields.
        Assert.Equal(10, Zeilen(1).Split(";"c).Length)
        ' The last row holds the third logged value, 12.5.
        Assert.EndsWith(";12.5;0;0;0;0;0;0;0", Zeilen.Last())
    End Sub
End Class
