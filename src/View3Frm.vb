' Paints a bar-chart view of the channel data: one column per channel, with a "Max" label along
' the top, a gradient cylinder bar scaled to the channel's maximum, and name and value labels
' along the bottom. A timer started on load invalidates the form on every tick, so each Paint
' redraws everything from the current values in AnzeigeKanaldaten. Channels are read from index 1
' to MaxAnzeigeKanal.
Imports ZedGraph

Public Class View3Frm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub View3Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The paint styles are set before the timer starts so that the repaints it causes are
        ' double-buffered and do not flicker.
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Invalidate()
    End Sub

    Private Sub View3Frm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim rec As New Rectangle(0, 0, Width, Height)
        Dim lbg As New Drawing2D.LinearGradientBrush(rec, Color.White, Color.Blue, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(lbg, rec)
        lbg.Dispose()

        Dim fnt As New Font(Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Pixel)

        ' The bold label font scales with the client height, for example 700 / 35 = 20 pixels.
        Dim vk As Integer = ClientSize.Height / 35
        Dim fntB As New Font(Font.FontFamily, vk, FontStyle.Bold, GraphicsUnit.Pixel)
        ' Each column is one eighth of the client width, so eight channels fill it, and each label
        ' is centred at x + s/2 - w/2.
        Dim s As Integer = ClientSize.Width / 8

        Dim x As Integer = 0
        Dim y As Integer = 5
        For m As Integer = 1 To MaxAnzeigeKanal
            Dim st As String = "Max : " & AnzeigeKanaldaten(m).MaxWert.ToString
            Dim w As Integer = e.Graphics.MeasureString(st, fnt).Width
            e.Graphics.DrawString(st, fnt, Brushes.Black, x + s / 2 - w / 2, y)
            x += s
        Next

        x = 0
        y = ClientSize.Height - 2 * fntB.Height - 10
        For n As Integer = 1 To MaxAnzeigeKanal
            Dim st As String = AnzeigeKanaldaten(n).Bezeichnung
            Dim w As Integer = e.Graphics.MeasureString(st, fntB).Width
            ' Labels wider than the column minus a 10-pixel margin are cut to six characters plus
            ' "...", then measured again so that centring uses the shortened text.
            If w > s - 10 AndAlso st.Length > 6 Then st = st.Substring(0, 6) & "..."
            w = e.Graphics.MeasureString(st, fntB).Width
            e.Graphics.DrawString(st, fntB, Brushes.White, x + s / 2 - w / 2, y)
            x += s
        Next

        x = 0
        y = ClientSize.Height - fntB.Height - 5
        For n As Integer = 1 To MaxAnzeigeKanal
            Dim st As String = AnzeigeKanaldaten(n).Anzeige & " " & AnzeigeKanaldaten(n).Einheit
            Dim w As Integer = e.Graphics.MeasureString(st, fntB).Width
            If w > s - 10 AndAlso st.Length > 6 Then st = st.Substring(0, 6) & "..."
            w = e.Graphics.MeasureString(st, fntB).Width
            e.Graphics.DrawString(st, fntB, Brushes.White, x + s / 2 - w / 2, y)
            x += s
        Next
        fnt.Dispose()
        fntB.Dispose()

        Dim BalkenBaseTop As Integer = 30
        ' The bar area stops above the two label rows, which take 2 * vk + 70 pixels.
        Dim BalkenBaseDown As Integer = ClientSize.Height - 2 * vk - 70
        For k As Integer = 1 To MaxAnzeigeKanal
            Dim w, m As Integer
            w = AnzeigeKanaldaten(k).AnzeigeNumerisch
            m = AnzeigeKanaldaten(k).MaxWert
            Dim BalkenHeight As Integer = BalkenBaseTop
            If w > m Then w = m
            ' The value is clamped to the maximum and the height scales linearly, for example 100
            ' of 200 over a span of 470 gives 235. If the maximum is not positive, the height
            ' stays at 30.
            If m > 0 Then BalkenHeight = (w / m) * (BalkenBaseDown - BalkenBaseTop)
            Dim col As Color = AnzeigeKanaldaten(k).Farbe
            ' An empty colour stops all remaining drawing, including later channels.
            If col = Color.Empty Then Exit Sub
            Dim col2 As Color = Color.Black
            Dim dir As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Horizontal
            ' The gradient spans one column width from x = 0, and because the brush tiles, every
            ' column gets the same colour-to-black sweep.
            lbg = New Drawing2D.LinearGradientBrush(New RectangleF(0, 0, ClientSize.Width / 8, ClientSize.Height), col, col2, dir)
            Dim dvx As Integer = s * (k - 1)
            Dim dvx1 As Integer = dvx + s
            Dim vx As Integer = dvx + 10
            Dim vw As Integer = dvx1 - dvx - 20
            ' The bar's bottom is fixed at BalkenBaseTop + BalkenBaseDown and the bar grows
            ' upward.
            Dim vy As Integer = BalkenBaseTop + BalkenBaseDown - BalkenHeight
            Dim vh As Integer = BalkenHeight
            Dim vbar As New Rectangle(vx, vy, vw, vh)
            Dim vs As Integer = 8
            Dim vo As Integer = 8
            Dim vrec As New Rectangle(vx, vy + vh - vo, vw, 2 * vs)
            ' The base ellipse is drawn before the rectangle, and the solid top cap after it, so
            ' the bar looks like a cylinder.
            e.Graphics.FillEllipse(lbg, vrec)
            e.Graphics.FillRectangle(lbg, vbar)
            lbg.Dispose()
            Dim vrecTop As New Rectangle(vx, vy - vs, vw, 2 * vs)
            Dim vbr As Brush = New SolidBrush(col)
            e.Graphics.FillEllipse(vbr, vrecTop)
            vbr.Dispose()
        Next
    End Sub

End Class
