''' <summary>
''' A timer repaints six buttons, and each button's Paint handler passes a fixed channel number from
''' 1 to 6 to ZeichneWerteFenster. That method draws onto the button a rounded frame, the channel's
''' value from AnzeigeKanaldaten in segment digits, the channel's label with its unit, and the
''' channel number. All sizes and positions are derived from the button's client size, so the
''' drawing scales with the button. Each paint creates a new clsDigitalClock on the event's Graphics
''' and disposes its fonts once they have been drawn.
''' </summary>
Public Class View2Frm
    ''' <summary>
    ''' Refresh repaints each button immediately, so the shown values update at the timer's pace.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Button1.Refresh()
        Button2.Refresh()
        Button3.Refresh()
        Button4.Refresh()
        Button5.Refresh()
        Button6.Refresh()
    End Sub

    Private Sub View2Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub ZeichneWerteFenster(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal AktuellerKanal As Integer)
        Dim DigitalClock1 As clsDigitalClock = New clsDigitalClock(e.Graphics)

        Dim h As Integer = sender.ClientSize.Height
        Dim w As Integer = sender.ClientSize.Width
        Dim x As Integer
        Dim y As Integer

        Dim Text As String
        Text = AnzeigeKanaldaten(AktuellerKanal).Bezeichnung
        Dim Anzeige As String = AnzeigeKanaldaten(AktuellerKanal).Anzeige
        Dim Einheit As String = AnzeigeKanaldaten(AktuellerKanal).Einheit

        sender.Text = ""
        DigitalClock1.DrawRoundedRectangle(sender.ClientSize)

        ' In VB an empty string equals Nothing, so both a missing value and an empty one are shown
        ' as "0".
        If Anzeige = Nothing Then Anzeige = "0"
        ' The value font is sized from the height and rounded to an integer, e.g. h = 90 gives 60
        ' px.
        Dim GrößeAnzeigefont As Integer = h / 1.5
        Dim Anzeigefont As New Font(Me.Font.FontFamily, GrößeAnzeigefont, FontStyle.Regular, GraphicsUnit.Pixel)

        Dim sizeString As SizeF = DigitalClock1.MeasureString(Anzeige, Anzeigefont)

        ' Right-aligns the value with a margin of w/20, e.g. w = 200 and a 120 px wide text give x
        ' = 200 - 10 - 120 = 70.
        x = w - (w / 20) - sizeString.Width
        y = h / 10
        DigitalClock1.DrawSegmentString(Anzeige, Anzeigefont, Brushes.Red, x, y)
        Anzeigefont.Dispose()

        Text = Text & " " & Einheit

        GrößeAnzeigefont = h / 8
        Dim Bezeichungsfont As New Font(Me.Font.FontFamily, GrößeAnzeigefont, FontStyle.Regular, GraphicsUnit.Pixel)

        'Hier ZeicheText
        sizeString = e.Graphics.MeasureString(Text, Bezeichungsfont)
        x = w / 2 - (sizeString.Width / 2)
        ' For h = 90 this puts the label's top at 70, in the bottom quarter of the button.
        y = h - (h / 4.5)
        e.Graphics.DrawString(Text, Bezeichungsfont, Brushes.White, x, y)
        Bezeichungsfont.Dispose()

        'Kanalnummer zeichnen

        Text = AktuellerKanal.ToString

        GrößeAnzeigefont = h / 12
        Dim KanalnummerFont As New Font(Me.Font.FontFamily, GrößeAnzeigefont, FontStyle.Regular, GraphicsUnit.Pixel)

        sizeString = e.Graphics.MeasureString(Text, KanalnummerFont)

        x = w / 20
        y = h / 30

        e.Graphics.DrawString(Text, KanalnummerFont, Brushes.Gray, x, y)
        KanalnummerFont.Dispose()
    End Sub

    ''' <summary>
    ''' Adding a channel button needs both a handler like this one and a matching Refresh call in
    ''' Timer1_Tick.
    ''' </summary>
    Private Sub Button1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button1.Paint
        ZeichneWerteFenster(sender, e, 1)
    End Sub

    Private Sub Button2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button2.Paint
        ZeichneWerteFenster(sender, e, 2)
    End Sub

    Private Sub Button3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button3.Paint
        ZeichneWerteFenster(sender, e, 3)
    End Sub

    Private Sub Button4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button4.Paint
        ZeichneWerteFenster(sender, e, 4)
    End Sub

    Private Sub Button5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button5.Paint
        ZeichneWerteFenster(sender, e, 5)
    End Sub

    Private Sub Button6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button6.Paint
        ZeichneWerteFenster(sender, e, 6)
    End Sub
End Class
