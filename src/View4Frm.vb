Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports ZedGraph

Public Class View4Frm
    ''' <summary>
    ''' Width of the visible time window in days, because XDate values count days. DisplayTimer_Tick
    ''' sets it from TrackBar1.Value / 1000 and HScrollBar1_Scroll reuses it, so a track bar value
    ''' of 10 gives 0.01 days, about 14.4 minutes.
    ''' </summary>
    Dim Zeitfenster As Double = 0.01
    ''' <summary>
    ''' Point lists for the eight channels, kept in step. DataTimer_Tick appends one point to each
    ''' with the same timestamp, so entry j of every list belongs to the same sample, and the
    ''' exports read all eight at a shared index.
    ''' </summary>
    Dim Kanal1Datenliste As PointPairList
    Dim Kanal2Datenliste As PointPairList
    Dim Kanal3Datenliste As PointPairList
    Dim Kanal4Datenliste As PointPairList
    Dim Kanal5Datenliste As PointPairList
    Dim Kanal6Datenliste As PointPairList
    Dim Kanal7Datenliste As PointPairList
    Dim Kanal8Datenliste As PointPairList
    ''' <summary>
    ''' Curves drawn from the lists above. InitKurven creates them; LoadData replaces them with the
    ''' curves of a loaded chart.
    ''' </summary>
    Dim myCurve1 As LineItem
    Dim myCurve2 As LineItem
    Dim myCurve3 As LineItem
    Dim myCurve4 As LineItem
    Dim myCurve5 As LineItem
    Dim myCurve6 As LineItem
    Dim myCurve7 As LineItem
    Dim myCurve8 As LineItem

    ''' <summary>
    ''' Copy of each channel's label, color, unit and maximum, taken in InitKurven.
    ''' DisplayTimer_Tick compares the live channel data against it to decide when the curves must
    ''' be rebuilt.
    ''' </summary>
    Dim AlteKanalDatenBezeichnung(MaxAnzeigeKanal) As String
    Dim AlteKanalDatenFarbe(MaxAnzeigeKanal) As Color
    Dim AlteKanalDatenEinheit(MaxAnzeigeKanal) As String
    Dim AlteKanalDatenMaxWert(MaxAnzeigeKanal) As Integer

    ''' <summary>
    ''' Visibility per channel, 1-based like the buttons. BtnClickEvent sets it and BtnPaintEvent
    ''' reads it for the ON/OFF text.
    ''' </summary>
    Dim KanalSichtbar(MaxAnzeigeKanal) As Boolean

    ''' <summary>
    ''' Channel buttons, created by CreateChart at indices 1 to MaxAnzeigeKanal; index 0 stays
    ''' empty.
    ''' </summary>
    Dim Btn(9) As Button

    ''' <summary>
    ''' Field separator and decimal mark for the CSV export. The date/time split in both exports
    ''' also uses the field separator.
    ''' </summary>
    Dim MySep As String = ";"
    Dim MyDecSeparator As String = "."

    ''' <summary>
    ''' Used both as the symbol size of every curve and as the pixel height of the color strip along
    ''' the bottom of each channel button.
    ''' </summary>
    Const GroesseSymbole = 4

    Private Sub View4Frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Size anpassen
        Dim tMySize As Size = MainFrm.ClientSize
        ' The form takes the main window's client area less the heights of its menu strip and
        ' status strip, so it fits between the two.
        tMySize.Height = tMySize.Height - MainFrm.MenuStrip1.Height - MainFrm.StatusStrip1.Height
        Me.Size = tMySize
    End Sub

    Private Sub View4Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Button1.Text = txtGrphStart
        Button2.Text = txtGrphStop
        Button5.Text = txtGrphClear
        Button4.Text = txtGrphLoad
        Button3.Text = txtGrphSave
        Button6.Text = txtGrphExport

        Label1.Text = txtYAchse & ":"
        ComboBox1.Items.Clear()
        ' One entry per channel; UpdateYAchse treats entry index + 1 as the channel number.
        For i = 1 To MaxAnzeigeKanal
            ComboBox1.Items.Add(txtMenuChannel & " " & i.ToString)
        Next
        ' Setting the index raises SelectedIndexChanged, so UpdateYAchse already runs here, before
        ' CreateChart adds any curves.
        ComboBox1.SelectedIndex = 0

        CreateChart()

    End Sub

    ''' <summary>
    ''' The order of steps matters: the lists must exist before InitKurven binds curves to them, and
    ''' the buttons must exist before the first DisplayTimer tick invalidates them.
    ''' </summary>
    Private Sub CreateChart()

        ZedGraphControl1.IsShowPointValues = True

        ' Get a reference to the GraphPane
        Dim MyPane As GraphPane = Me.ZedGraphControl1.GraphPane

        ' Set the titles
        MyPane.Title.Text = ""
        MyPane.XAxis.Title.Text = txtXAchse
        MyPane.YAxis.Title.Text = ""

        ' X axis as date
        MyPane.XAxis.Type = AxisType.Date

        ' Add gridlines to the plot
        MyPane.XAxis.MajorGrid.IsVisible = True
        MyPane.YAxis.MajorGrid.IsVisible = True

        ' AddCurve binds each curve to its list object. ResetKurven later clears these lists in
        ' place instead of replacing them, so the same objects serve every rebuild.
        Kanal1Datenliste = New PointPairList
        Kanal2Datenliste = New PointPairList
        Kanal3Datenliste = New PointPairList
        Kanal4Datenliste = New PointPairList
        Kanal5Datenliste = New PointPairList
        Kanal6Datenliste = New PointPairList
        Kanal7Datenliste = New PointPairList
        Kanal8Datenliste = New PointPairList

        ' start the data timer
        DisplayTimer.Interval = 1000
        ' Both timers tick once a second: one sample and one redraw per second. StartLogger and
        ' StopLogger always switch them together.
        DisplayTimer.Enabled = True

        DataTimer.Interval = 1000
        DataTimer.Enabled = True

        ' background color
        MyPane.Fill = New Fill(Color.White)
        MyPane.Chart.Fill = New Fill(Color.White)

        ' legend
        MyPane.Legend.Fill = New Fill(Color.White)
        MyPane.Legend.IsVisible = False

        ' Buttons start 60 pixels wide at x = (m - 1) * 60; View4Frm_Resize later spreads them
        ' across Panel3. The Tag carries the channel number that the click and paint handlers read
        ' back.
        For m As Integer = 1 To MaxAnzeigeKanal
            Btn(m) = New Button
            Btn(m).Name = "Btn" & m.ToString
            Btn(m).Text = ""
            Btn(m).Tag = m
            Btn(m).Width = 60
            Btn(m).Height = 40
            Btn(m).Location = New System.Drawing.Point((m - 1) * 60, 0)
            Btn(m).FlatStyle = FlatStyle.Flat
            AddHandler Btn(m).Click, AddressOf BtnClickEvent
            AddHandler Btn(m).Paint, AddressOf BtnPaintEvent
            Panel3.Controls.Add(Btn(m))
        Next

        ' initialisierung des Kurvenzeichens
        InitKurven()

    End Sub

    ''' <summary>
    ''' Toggles one channel's curve. Curve index i - 1 is correct because InitKurven adds the curves
    ''' in channel order, and LoadData takes curves 0 to 7 in the same order.
    ''' </summary>
    Private Sub BtnClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = sender.Tag
        Dim myCurve As CurveItem
        myCurve = ZedGraphControl1.MasterPane.item(0).CurveList(i - 1)

        If myCurve.IsVisible Then
            myCurve.IsVisible = False
            KanalSichtbar(i) = False
        Else
            myCurve.IsVisible = True
            KanalSichtbar(i) = True
        End If

        ' Invalidate repaints the button with its new ON/OFF text. The direct DisplayTimer_Tick
        ' call redraws the chart at once instead of up to a second later.
        Btn(i).Invalidate()
        DisplayTimer_Tick(Me, e)

        ' Focus goes back to the chart instead of staying on the button that was clicked.
        ZedGraphControl1.Select()

    End Sub

    ''' <summary>
    ''' Draws three text lines at y = 1, 12 and 23, then a strip in the channel's color along the
    ''' bottom edge. The lines are: channel number with ON/OFF, label, and current value with unit.
    ''' </summary>
    Private Sub BtnPaintEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim myFont As New Font("Arial", 8)
        Dim n As Integer = sender.tag

        Dim myBrush As Brush = New SolidBrush(Color.Black)
        Dim myBrushC As Brush
        Dim myColor As Color
        Dim myPenC As Pen
        Dim myText As String

        Dim strBez As String
        If KanalSichtbar(n) Then
            strBez = "ON"
        Else
            strBez = "OFF"
        End If
        ' The fifteen trailing spaces make the string at least 10 characters long, so Substring(0,
        ' 10) cannot fail on a short label. A line wider than the clip width less 10 pixels is cut
        ' to 10 characters plus "...".
        myText = txtMenuChannel & " " & n.ToString & " " & strBez & "               "
        If (e.Graphics.MeasureString(myText, myFont).Width > e.ClipRectangle.Width - 10) Then
            myText = myText.Substring(0, 10) & "..."
        End If
        e.Graphics.DrawString(myText, myFont, myBrush, 1, 1)

        myText = AnzeigeKanaldaten(n).Bezeichnung & "               "
        If (e.Graphics.MeasureString(myText, myFont).Width > e.ClipRectangle.Width - 10) Then
            myText = myText.Substring(0, 10) & "..."
        End If
        e.Graphics.DrawString(myText, myFont, Brushes.Black, 1, 12)

        myText = AnzeigeKanaldaten(n).Anzeige & " " & AnzeigeKanaldaten(n).Einheit & "               "
        If (e.Graphics.MeasureString(myText, myFont).Width > e.ClipRectangle.Width - 10) Then
            myText = myText.Substring(0, 10) & "..."
        End If
        e.Graphics.DrawString(myText, myFont, Brushes.Black, 1, 23)

        ' With a 40 pixel high area and GroesseSymbole 4, the color strip starts at y = 36 and
        ' spans the full width.
        Dim myWidth As Integer = e.ClipRectangle.Width
        Dim myHeight As Integer = e.ClipRectangle.Height

        myColor = AnzeigeKanaldaten(n).Farbe

        myBrushC = New SolidBrush(myColor)
        myPenC = New Pen(Color.Black)

        e.Graphics.FillRectangle(myBrushC, 0, myHeight - GroesseSymbole, myWidth, GroesseSymbole)
        e.Graphics.DrawRectangle(myPenC, 0, myHeight - GroesseSymbole, myWidth, GroesseSymbole)
        ' Font, brushes and pen are created on each paint, so they are disposed here. The shared
        ' Brushes.Black is not disposed.
        myFont.Dispose()
        myBrush.Dispose()
        myBrushC.Dispose()
        myPenC.Dispose()

    End Sub

    Private Sub View4Frm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim i As Integer

        For i = 1 To MaxAnzeigeKanal
            ' Resize can fire before CreateChart has built the buttons. Leaving at the first
            ' missing button avoids touching Nothing.
            If Btn(i) Is Nothing Then
                Exit Sub
            End If

            ' Each button gets one eighth of the panel width. For example, an 800 pixel panel
            ' gives 100 pixel buttons at x = 0, 100, and so on up to 700.
            Btn(i).Width = Panel3.ClientSize.Width / 8
            Btn(i).Left = (i - 1) * Panel3.ClientSize.Width / 8
        Next

        ' adjust curve thickness of displayed curves
        myCurve1.Line.Width = Panel3.ClientSize.Height / 100

    End Sub

    ''' <summary>
    ''' Builds the eight curves on the current pane and records the channel settings they were built
    ''' from. AddCurve appends, so every rebuild runs ResetKurven first; on the first call the pane
    ''' is still empty.
    ''' </summary>
    Private Sub InitKurven()

        ' Get a reference to the GraphPane
        Dim MyPane As GraphPane = Me.ZedGraphControl1.GraphPane

        ' sysmbol
        Dim mySymbol1 As SymbolType = SymbolType.Circle
        Dim mySymbol2 As SymbolType = SymbolType.Diamond
        Dim mySymbol3 As SymbolType = SymbolType.HDash
        Dim mySymbol4 As SymbolType = SymbolType.Plus
        Dim mySymbol5 As SymbolType = SymbolType.Square
        Dim mySymbol6 As SymbolType = SymbolType.Star
        Dim mySymbol7 As SymbolType = SymbolType.Triangle
        Dim mySymbol8 As SymbolType = SymbolType.XCross

        ' With GrphSymbols off, each curve is a plain line. DisplayTimer_Tick reapplies the same
        ' choice on every tick.
        If (GrphSymbols = False) Then
            mySymbol1 = SymbolType.None
            mySymbol2 = SymbolType.None
            mySymbol3 = SymbolType.None
            mySymbol4 = SymbolType.None
            mySymbol5 = SymbolType.None
            mySymbol6 = SymbolType.None
            mySymbol7 = SymbolType.None
            mySymbol8 = SymbolType.None
        End If

        ' This copy is what later ticks compare against. Taking it here ensures a rebuild
        ' triggered by a change does not trigger again on the next tick.
        For j As Integer = 1 To MaxAnzeigeKanal
            AlteKanalDatenBezeichnung(j) = AnzeigeKanaldaten(j).Bezeichnung
            AlteKanalDatenFarbe(j) = AnzeigeKanaldaten(j).Farbe
            AlteKanalDatenEinheit(j) = AnzeigeKanaldaten(j).Einheit
            AlteKanalDatenMaxWert(j) = AnzeigeKanaldaten(j).MaxWert
        Next

        ' The order of these calls sets each channel's CurveList index (channel k at index k - 1).
        ' BtnClickEvent and LoadData depend on that order.
        myCurve1 = MyPane.AddCurve(AnzeigeKanaldaten(1).Bezeichnung & " " & AnzeigeKanaldaten(1).Einheit, Kanal1Datenliste, AnzeigeKanaldaten(1).Farbe, mySymbol1)
        myCurve2 = MyPane.AddCurve(AnzeigeKanaldaten(2).Bezeichnung & " " & AnzeigeKanaldaten(2).Einheit, Kanal2Datenliste, AnzeigeKanaldaten(2).Farbe, mySymbol2)
        myCurve3 = MyPane.AddCurve(AnzeigeKanaldaten(3).Bezeichnung & " " & AnzeigeKanaldaten(3).Einheit, Kanal3Datenliste, AnzeigeKanaldaten(3).Farbe, mySymbol3)
        myCurve4 = MyPane.AddCurve(AnzeigeKanaldaten(4).Bezeichnung & " " & AnzeigeKanaldaten(4).Einheit, Kanal4Datenliste, AnzeigeKanaldaten(4).Farbe, mySymbol4)
        myCurve5 = MyPane.AddCurve(AnzeigeKanaldaten(5).Bezeichnung & " " & AnzeigeKanaldaten(5).Einheit, Kanal5Datenliste, AnzeigeKanaldaten(5).Farbe, mySymbol5)
        myCurve6 = MyPane.AddCurve(AnzeigeKanaldaten(6).Bezeichnung & " " & AnzeigeKanaldaten(6).Einheit, Kanal6Datenliste, AnzeigeKanaldaten(6).Farbe, mySymbol6)
        myCurve7 = MyPane.AddCurve(AnzeigeKanaldaten(7).Bezeichnung & " " & AnzeigeKanaldaten(7).Einheit, Kanal7Datenliste, AnzeigeKanaldaten(7).Farbe, mySymbol7)
        myCurve8 = MyPane.AddCurve(AnzeigeKanaldaten(8).Bezeichnung & " " & AnzeigeKanaldaten(8).Einheit, Kanal8Datenliste, AnzeigeKanaldaten(8).Farbe, mySymbol8)

        ' A rebuild makes every channel visible again, whatever the buttons showed before.
        For m As Integer = 1 To MaxAnzeigeKanal
            KanalSichtbar(m) = True
        Next

        myCurve1.Symbol.Size = GroesseSymbole
        myCurve2.Symbol.Size = GroesseSymbole
        myCurve3.Symbol.Size = GroesseSymbole
        myCurve4.Symbol.Size = GroesseSymbole
        myCurve5.Symbol.Size = GroesseSymbole
        myCurve6.Symbol.Size = GroesseSymbole
        myCurve7.Symbol.Size = GroesseSymbole
        myCurve8.Symbol.Size = GroesseSymbole

        ' The Y axis is rebuilt and both timers are started, so a rebuild or a Clear resumes
        ' logging even after Stop.
        UpdateYAchse()
        StartLogger()

    End Sub

    ''' <summary>
    ''' Empties the chart and every recorded point. The lists are cleared in place, so InitKurven
    ''' binds the same list objects to the new curves.
    ''' </summary>
    Private Sub ResetKurven()
        ' Get a reference to the GraphPane
        Dim MyPane As GraphPane = Me.ZedGraphControl1.GraphPane

        ' clear curves
        MyPane.CurveList.Clear()
        Kanal1Datenliste.Clear()
        Kanal2Datenliste.Clear()
        Kanal3Datenliste.Clear()
        Kanal4Datenliste.Clear()
        Kanal5Datenliste.Clear()
        Kanal6Datenliste.Clear()
        Kanal7Datenliste.Clear()
        Kanal8Datenliste.Clear()

    End Sub

    ''' <summary>
    ''' Runs every second and also directly from BtnClickEvent. It slides the X axis so its right
    ''' edge is now, rebuilds the curves if a channel's settings changed, repaints the buttons, and
    ''' applies the legend, symbol and smoothing options.
    ''' </summary>
    Private Sub DisplayTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayTimer.Tick
        ' get actual time window
        Dim Scale As Scale = ZedGraphControl1.GraphPane.XAxis.Scale
        Zeitfenster = TrackBar1.Value / 1000

        Scale.Min = New XDate(Date.Now) - Zeitfenster
        Scale.Max = New XDate(Date.Now)

        ' adjust Zedgraph
        ZedGraphControl1.AxisChange()
        ZedGraphControl1.Invalidate()

        ' Shows the sample count of channel 1 in the status bar; every channel list has the same
        ' count.
        MainFrm.ToolStripStatusLabel1.Text = Kanal1Datenliste.Count.ToString
        For m As Integer = 1 To MaxAnzeigeKanal

            ' Any change in a channel's color, unit, maximum or label triggers a full rebuild,
            ' which also discards all recorded points. InitKurven refreshes the copy, so later
            ' channels in this loop compare equal unless they changed as well.
            If ((AnzeigeKanaldaten(m).Farbe <> AlteKanalDatenFarbe(m)) Or (AnzeigeKanaldaten(m).Einheit <> AlteKanalDatenEinheit(m)) Or (AnzeigeKanaldaten(m).MaxWert <> AlteKanalDatenMaxWert(m)) Or (AnzeigeKanaldaten(m).Bezeichnung <> AlteKanalDatenBezeichnung(m))) Then

                ResetKurven()
                InitKurven()

            End If

        Next

        ' Repainting the buttons lets their value line follow the latest channel reading.
        For m As Integer = 1 To MaxAnzeigeKanal
            Btn(m).Invalidate()
        Next

        ' Get a reference to the GraphPane
        Dim MyPane As GraphPane = ZedGraphControl1.GraphPane

        ' draw legend
        MyPane.Legend.IsVisible = GrphLegend

        ' Applied every tick, so a change of GrphSymbols takes effect without a rebuild. These
        ' symbols match the ones InitKurven assigns.
        If (GrphSymbols) Then
            ' set symbols
            myCurve1.Symbol.Type = SymbolType.Circle
            myCurve2.Symbol.Type = SymbolType.Diamond
            myCurve3.Symbol.Type = SymbolType.HDash
            myCurve4.Symbol.Type = SymbolType.Plus
            myCurve5.Symbol.Type = SymbolType.Square
            myCurve6.Symbol.Type = SymbolType.Star
            myCurve7.Symbol.Type = SymbolType.Triangle
            myCurve8.Symbol.Type = SymbolType.XCross
        Else
            ' set symbols
            myCurve1.Symbol.Type = SymbolType.None
            myCurve2.Symbol.Type = SymbolType.None
            myCurve3.Symbol.Type = SymbolType.None
            myCurve4.Symbol.Type = SymbolType.None
            myCurve5.Symbol.Type = SymbolType.None
            myCurve6.Symbol.Type = SymbolType.None
            myCurve7.Symbol.Type = SymbolType.None
            myCurve8.Symbol.Type = SymbolType.None
        End If

        ' Smoothing follows GrphSmoothing on every tick in the same way.
        myCurve1.Line.IsSmooth = GrphSmoothing
        myCurve2.Line.IsSmooth = GrphSmoothing
        myCurve3.Line.IsSmooth = GrphSmoothing
        myCurve4.Line.IsSmooth = GrphSmoothing
        myCurve5.Line.IsSmooth = GrphSmoothing
        myCurve6.Line.IsSmooth = GrphSmoothing
        myCurve7.Line.IsSmooth = GrphSmoothing
        myCurve8.Line.IsSmooth = GrphSmoothing

    End Sub

    ''' <summary>
    ''' Moves the time window so it ends at the sample picked on the scroll bar. The bar's value is
    ''' an index into channel 1's list, and DataTimer_Tick keeps its range equal to that list's
    ''' count.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' get actual selected time 
        Dim NewCenterX As Double
        Dim Index As Integer = HScrollBar1.Value
        ' Clear empties the lists before the next data tick sets the scroll range again.
        If Index >= Kanal1Datenliste.Count Then Exit Sub

        ' Kanal 1 Datenliste als kernliste
        NewCenterX = Kanal1Datenliste(Index).X

        ' get actual time window
        Dim Scale As Scale = ZedGraphControl1.GraphPane.XAxis.Scale

        ' The window keeps the width Zeitfenster. While the logger runs, the next DisplayTimer
        ' tick moves it back to now.
        Scale.Min = New XDate(NewCenterX) - Zeitfenster
        Scale.Max = New XDate(NewCenterX)

        ' adjust Zedgraph
        ZedGraphControl1.AxisChange()
        ZedGraphControl1.Invalidate()

    End Sub

    Private Sub RandomData()

        Dim Zeitpunkt As Double
        Dim wert As Double

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal1Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal2Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal3Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal4Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal5Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal6Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal7Datenliste.Add(Zeitpunkt, wert)

        Zeitpunkt = New XDate(Date.Now)
        wert = CInt(Int(22 * Rnd()))
        Kanal8Datenliste.Add(Zeitpunkt, wert)


    End Sub

    ''' <summary>
    ''' Takes one sample of every channel. A single timestamp is shared by all eight lists so they
    ''' stay aligned by index.
    ''' </summary>
    Private Sub DataTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataTimer.Tick
        Dim Zeitpunkt As Double

        Zeitpunkt = New XDate(Date.Now)

        Kanal1Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(1).AnzeigeNumerisch)
        Kanal2Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(2).AnzeigeNumerisch)
        Kanal3Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(3).AnzeigeNumerisch)
        Kanal4Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(4).AnzeigeNumerisch)
        Kanal5Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(5).AnzeigeNumerisch)
        Kanal6Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(6).AnzeigeNumerisch)
        Kanal7Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(7).AnzeigeNumerisch)
        Kanal8Datenliste.Add(Zeitpunkt, AnzeigeKanaldaten(8).AnzeigeNumerisch)

        ' Maximum is set before Value so the new Value is always in range. The thumb jumps to the
        ' newest sample; for example, after 30 samples the range is 0 to 29 and the value is 29.
        HScrollBar1.Minimum = 0
        HScrollBar1.Maximum = Kanal1Datenliste.Count - 1
        HScrollBar1.Value = Kanal1Datenliste.Count - 1

    End Sub

    ''' <summary>
    ''' Sampling and the sliding window always start together.
    ''' </summary>
    Private Sub StartLogger()
        DataTimer.Enabled = True
        DisplayTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Stopping both timers freezes the window, so HScrollBar1 can browse the recorded samples
    ''' without being overridden.
    ''' </summary>
    Private Sub StopLogger()
        DataTimer.Enabled = False
        DisplayTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the whole MasterPane as SOAP to the chosen file, including the curves and their
    ''' points. Nothing happens if the dialog is cancelled.
    ''' </summary>
    Private Sub SaveData()

        SaveFileDialog1.InitialDirectory = "c:\"
        SaveFileDialog1.Filter = DASFileExtension
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Logging stops so no tick adds points during serialization, and it is not restarted
            ' afterwards.
            StopLogger()

            Dim aSoapFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
            Dim aFileStream As New FileStream(SaveFileDialog1.FileName, FileMode.Create, FileAccess.Write, FileShare.None)

            aSoapFormatter.Serialize(aFileStream, ZedGraphControl1.MasterPane)
            aFileStream.Close()

        End If
    End Sub

    ''' <summary>
    ''' Reads a chart written by SaveData and puts it in place of the current one. Logging stays
    ''' stopped until Start is pressed.
    ''' </summary>
    Private Sub LoadData()

        OpenFileDialog1.InitialDirectory = "c:\"
        OpenFileDialog1.Filter = DASFileExtension
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            StopLogger()

            '' öffne filestream
            Dim aMasterPane As MasterPane
            Dim aSoapFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
            aSoapFormatter.Binder = New DASDateiBinder
            Using FileStream As New FileStream(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                aMasterPane = aSoapFormatter.Deserialize(FileStream)

                ZedGraphControl1.Refresh()
            End Using

            ' start display etc

            ZedGraphControl1.MasterPane = aMasterPane
            ' Curves and data lists now belong to the loaded chart, so logging, export and
            ' scrolling go on with it.
            myCurve1 = aMasterPane(0).CurveList(0)
            ' Indices 0 to 7 require that the file's first pane holds at least eight curves, in
            ' the channel order InitKurven creates.
            myCurve2 = aMasterPane(0).CurveList(1)
            myCurve3 = aMasterPane(0).CurveList(2)
            myCurve4 = aMasterPane(0).CurveList(3)
            myCurve5 = aMasterPane(0).CurveList(4)
            myCurve6 = aMasterPane(0).CurveList(5)
            myCurve7 = aMasterPane(0).CurveList(6)
            myCurve8 = aMasterPane(0).CurveList(7)
            Kanal1Datenliste = myCurve1.Points
            Kanal2Datenliste = myCurve2.Points
            Kanal3Datenliste = myCurve3.Points
            Kanal4Datenliste = myCurve4.Points
            Kanal5Datenliste = myCurve5.Points
            Kanal6Datenliste = myCurve6.Points
            Kanal7Datenliste = myCurve7.Points
            Kanal8Datenliste = myCurve8.Points
            ZedGraphControl1.Refresh()

            ' allow labels to redraw
            MainFrm.Width = MainFrm.Width + 1
        End If

    End Sub

    ''' <summary>
    ''' A .das file holds a chart alone, built of ZedGraph and System.Drawing types. Any other type
    ''' in the file is refused before it is built.
    ''' </summary>
    Private Class DASDateiBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only the simple assembly name is compared, without version or key. Returning Nothing
        ''' leaves the formatter's default type resolution for ZedGraph and System.Drawing; any
        ''' other assembly throws and aborts Deserialize.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim Name As String = New System.Reflection.AssemblyName(assemblyName).Name
            If Name = "ZedGraph" Or Name = "System.Drawing" Then Return Nothing
            Throw New System.Runtime.Serialization.SerializationException("No chart type: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Filter index 1 writes an XLS file and index 2 a CSV file. The chosen index is kept in
    ''' ExportFilterIndex so the next export dialog preselects it. Logging stops so the lists cannot
    ''' grow while they are written.
    ''' </summary>
    Private Sub ExportData()

        SaveFileDialog1.InitialDirectory = "c:\"
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.Filter = ExportFileExtensions
        SaveFileDialog1.FilterIndex = ExportFilterIndex
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ExportFilterIndex = SaveFileDialog1.FilterIndex

            StopLogger()

            If SaveFileDialog1.FilterIndex = 1 Then
                ExportDataXLS(SaveFileDialog1.FileName)
            End If
            If SaveFileDialog1.FilterIndex = 2 Then
                ExportDataCSV(SaveFileDialog1.FileName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces every comma and every point with MyDecSeparator. For example, a value printed as
    ''' 12,5 under a comma culture and 12.5 under a point culture both become 12.5.
    ''' </summary>
    Private Function ToDec(ByVal s As String) As String
        ' allen Kommata und Punkte durch Dezimaltrennzeichen ersetzen

        Dim i As Integer
        ToDec = ""
        For i = 0 To s.Length - 1
            If s(i) = "," Or s(i) = "." Then
                ToDec &= MyDecSeparator
            Else
                ToDec &= s(i)
            End If
        Next

        Return ToDec

    End Function

    ''' <summary>
    ''' Replaces only the space at the first space's index with MySep, for example "DATE TIME PM"
    ''' becomes "DATE;TIME PM". A string with no space comes back unchanged.
    ''' </summary>
    Private Function SeperateDateTime(ByVal s As String) As String
        Dim i As Integer
        SeperateDateTime = ""
        For i = 0 To s.Length - 1
            ' Only the first space parts date from time; a later one, as before AM or PM, stays.
            If i = s.IndexOf(" ") Then
                SeperateDateTime &= MySep
            Else
                SeperateDateTime &= s(i)
            End If
        Next

        Return SeperateDateTime

    End Function

    ''' <summary>
    ''' Writes a header line, then one line per sample: date and time as two fields, followed by the
    ''' eight channel values.
    ''' </summary>
    Private Sub ExportDataCSV(ByVal aFilename As String)

        ' mouse cursor setzen
        Me.Cursor = Cursors.WaitCursor
        MainFrm.Refresh()

        Dim Datum As DateTime
        Dim CSVString As String

        ' The header order matches each data line: date, time, then each channel as label [unit],
        ' all joined by MySep.
        Dim CSVKopfString As String = txtDatum & MySep & txtUhrzeit & MySep & AnzeigeKanaldaten(1).Bezeichnung & " [" & AnzeigeKanaldaten(1).Einheit & "]" & MySep & AnzeigeKanaldaten(2).Bezeichnung & " [" & AnzeigeKanaldaten(2).Einheit & "]" & MySep & AnzeigeKanaldaten(3).Bezeichnung & " [" & AnzeigeKanaldaten(3).Einheit & "]" & MySep & AnzeigeKanaldaten(4).Bezeichnung & " [" & AnzeigeKanaldaten(4).Einheit & "]" & MySep & AnzeigeKanaldaten(5).Bezeichnung & " [" & AnzeigeKanaldaten(5).Einheit & "]" & MySep & AnzeigeKanaldaten(6).Bezeichnung & " [" & AnzeigeKanaldaten(6).Einheit & "]" & MySep & AnzeigeKanaldaten(7).Bezeichnung & " [" & AnzeigeKanaldaten(7).Einheit & "]" & MySep & AnzeigeKanaldaten(8).Bezeichnung & " [" & AnzeigeKanaldaten(8).Einheit & "]"

        Dim sw As New StreamWriter(aFilename)
        sw.WriteLine(CSVKopfString)

        ' Channel 1's count drives the loop. The other lists are read at the same index because
        ' DataTimer_Tick fills all eight together.
        For j As Integer = 0 To Kanal1Datenliste.Count - 1

            Dim Z1 As Double = Kanal1Datenliste(j).X
            Dim Wert1 As Double = Kanal1Datenliste(j).Y
            Dim Wert2 As Double = Kanal2Datenliste(j).Y
            Dim Wert3 As Double = Kanal3Datenliste(j).Y
            Dim Wert4 As Double = Kanal4Datenliste(j).Y
            Dim Wert5 As Double = Kanal5Datenliste(j).Y
            Dim Wert6 As Double = Kanal6Datenliste(j).Y
            Dim Wert7 As Double = Kanal7Datenliste(j).Y
            Dim Wert8 As Double = Kanal8Datenliste(j).Y


            ' Datum rekonstruieren (OLE-Automation)
            Datum = DateTime.FromOADate(Z1)

            ' Datum.ToString follows the current culture. SeperateDateTime turns its first space
            ' into MySep, so date and time land in separate fields.
            CSVString = SeperateDateTime(Datum.ToString) & MySep & _
                   ToDec(Wert1.ToString) & MySep & _
                   ToDec(Wert2.ToString) & MySep & _
                   ToDec(Wert3.ToString) & MySep & _
                   ToDec(Wert4.ToString) & MySep & _
                   ToDec(Wert5.ToString) & MySep & _
                   ToDec(Wert6.ToString) & MySep & _
                   ToDec(Wert7.ToString) & MySep & _
                   ToDec(Wert8.ToString)
            sw.WriteLine(CSVString)

        Next

        sw.Close()


        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes one cell grid: row 0 holds the headers, and sample j - 1 goes to row j. Column 0 is
    ''' the date, column 1 the time, and columns 2 to 9 are channels 1 to 8.
    ''' </summary>
    Private Sub ExportDataXLS(ByVal aFilename As String)

        ' mouse cursor setzen
        Me.Cursor = Cursors.WaitCursor
        MainFrm.Refresh()


        OpenXLS(aFilename)
        XLSWriteCellLabel(0, 0, txtDatum)
        XLSWriteCellLabel(1, 0, txtUhrzeit)

        Dim KopfString As String

        For m As Integer = 1 To MaxAnzeigeKanal
            KopfString = AnzeigeKanaldaten(m).Bezeichnung & " [" & AnzeigeKanaldaten(m).Einheit & "]"
            XLSWriteCellLabel(m + 1, 0, KopfString)
        Next

        Dim Datum As DateTime
        Dim DatumZeitText As String
        Dim DatumText As String
        Dim ZeitText As String

        For j As Integer = 1 To Kanal1Datenliste.Count
            Datum = DateTime.FromOADate(Kanal1Datenliste(j - 1).X)
            DatumZeitText = SeperateDateTime(Datum.ToString)
            ' The date is the text before the first MySep and the time is everything after it. For
            ' example, "DATE;TIME PM" gives "DATE" and "TIME PM".
            DatumText = DatumZeitText.Substring(0, DatumZeitText.IndexOf(MySep))
            ZeitText = DatumZeitText.Substring(DatumZeitText.IndexOf(MySep) + 1, DatumZeitText.Length - DatumZeitText.IndexOf(MySep) - 1)

            XLSWriteCellLabel(0, j, DatumText)
            XLSWriteCellLabel(1, j, ZeitText)

            ' Values are written as number cells, so no decimal-mark conversion is needed, unlike
            ' in the CSV export.
            XLSWriteCellNumber(2, j, Kanal1Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(3, j, Kanal2Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(4, j, Kanal3Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(5, j, Kanal4Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(6, j, Kanal5Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(7, j, Kanal6Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(8, j, Kanal7Datenliste.Item(j - 1).Y)
            XLSWriteCellNumber(9, j, Kanal8Datenliste.Item(j - 1).Y)

        Next

        CloseXLS()


        Me.Cursor = Cursors.Default

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        StartLogger()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        StopLogger()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SaveData()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Replaces the captions of ZedGraph's built-in context menu items, matched by their Tag, with
    ''' the program's texts. Items with any other tag keep their captions.
    ''' </summary>
    Private Sub ZedGraphControl1_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles ZedGraphControl1.ContextMenuBuilder
        ' set new names for context menu items 
        Dim item As ToolStripMenuItem
        For Each item In menuStrip.Items

            If item.Tag = "copy" Then
                item.Text = txtGrphCopy
            End If
            If item.Tag = "page_setup" Then
                item.Text = txtGrphPageSetup
            End If
            If item.Tag = "print" Then
                item.Text = txtGrphPrint
            End If
            If item.Tag = "save_as" Then
                item.Text = txtGrphSaveAs
            End If
            If item.Tag = "set_default" Then
                item.Text = txtGrphSetDefault
            End If
            If item.Tag = "show_val" Then
                item.Text = txtGrphShowVal
            End If
            If item.Tag = "undo_all" Then
                item.Text = txtGrphUndoAll
            End If
            If item.Tag = "unzoom" Then
                item.Text = txtGrphUnzoom
            End If


        Next

    End Sub

    ' pad to length
    Private Function NullAuffuellen(ByVal s As String, ByVal n As Integer) As String
        ' Adds at most one leading zero, which is enough for n = 2: 5 becomes "05" and 12 stays
        ' "12". Callers pass Integers, which are converted to String implicitly.
        If s.Length < n Then
            s = "0" & s
        End If
        Return s
    End Function

    ''' <summary>
    ''' Shows the date and time under the mouse in the status bar while the pointer is over the
    ''' chart area, and clears the text elsewhere.
    ''' </summary>
    Private Function ZedGraphControl1_MouseMoveEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean Handles ZedGraphControl1.MouseMoveEvent
        ' Zeige Wert bei Mausbewegung

        ' Save the mouse location
        Dim mousePt As New PointF(e.X, e.Y)


        ' Find the Chart rect that contains the current mouse location
        Dim MyPane As GraphPane = sender.MasterPane.FindChartRect(mousePt)


        If Not MyPane Is Nothing Then


            ' If we found the ChartRect, then convert the mouse location
            ' to "user" coordinates.  This allows us to display the
            ' coordinates in user units rather than screen pixels
            Dim x As Double
            Dim y As Double

            ' ReverseTransform turns the pixel position into axis values. Because the X axis is a
            ' date axis, x is an OLE date in days, which FromOADate converts back.
            MyPane.ReverseTransform(mousePt, x, y)

            ' Convert X to Date type
            Dim date1 As DateTime = DateTime.FromOADate(x)

            ' Bild objectbezeichner
            Dim Tag, Monat, Jahr, Stunde, Minute, Sekunde As String

            ' The text is built as day.month.year hour:minute:second, with two-digit day, month
            ' and time parts.
            Tag = NullAuffuellen(date1.Day, 2)
            Monat = NullAuffuellen(date1.Month, 2)
            Jahr = date1.Year

            Stunde = NullAuffuellen(date1.Hour, 2)
            Minute = NullAuffuellen(date1.Minute, 2)
            Sekunde = NullAuffuellen(date1.Second, 2)

            MainFrm.ToolStripStatusLabel2.Text = Tag & "." & Monat & "." & Jahr & " " & Stunde & ":" & Minute & ":" & Sekunde
        Else
            MainFrm.ToolStripStatusLabel2.Text = String.Empty
        End If

        ' Return false to indicate we do not want any additional processing
        Return False


    End Function

    Private Sub GrBtn1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim myFont As New Font("Arial", 8)
        Dim n As Integer
        Dim myBrush As Brush
        Dim myColor As Color

        myColor = AnzeigeKanaldaten(n).Farbe
        myBrush = New SolidBrush(myColor)

        Dim strBez As String
        If KanalSichtbar(n) Then
            strBez = "ON"
        Else
            strBez = "OFF"
        End If
        e.Graphics.DrawString(txtMenuChannel & " " & n.ToString & " " & strBez, myFont, myBrush, 3, 3)
        e.Graphics.DrawString(AnzeigeKanaldaten(n).Bezeichnung, myFont, Brushes.Black, 3, 12)
        e.Graphics.DrawString(AnzeigeKanaldaten(n).Anzeige & " " & AnzeigeKanaldaten(n).Einheit, myFont, Brushes.Black, 3, 21)

    End Sub

    ''' <summary>
    ''' Clear discards all recorded points and rebuilds the curves. InitKurven also restarts both
    ''' timers.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ResetKurven()
        InitKurven()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ExportData()
    End Sub

    ''' <summary>
    ''' Replaces all Y axes with one axis for the channel chosen in ComboBox1, with a range of 0 to
    ''' that channel's MaxWert; for example, MaxWert 100 gives 0 to 100. All curves are drawn
    ''' against this one axis.
    ''' </summary>
    Private Sub UpdateYAchse()
        Dim MyPane As GraphPane = Me.ZedGraphControl1.GraphPane
        Dim n As Integer

        ' Combo index 0 is channel 1, matching the entries added in View4Frm_Load.
        n = ComboBox1.SelectedIndex + 1
        Dim MyTitle As String = AnzeigeKanaldaten(n).Bezeichnung & " [" & AnzeigeKanaldaten(n).Einheit & "]"

        MyPane.YAxisList.Clear()

        Dim MyY1 As YAxis = New YAxis(MyTitle)
        MyY1.Scale.Min = 0
        MyY1.Scale.Max = AnzeigeKanaldaten(n).MaxWert
        MyPane.YAxisList.Add(MyY1)

        ZedGraphControl1.AxisChange()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        UpdateYAchse()
    End Sub
End Class
