Imports System.Drawing.Drawing2D
Imports System.Math

''' <summary>
''' Draws channels 1 to 38 onto the form, with the name on the left and the value and unit
''' right-aligned, in columns half the client width wide.
''' </summary>
Public Class View1Frm

    Private Sub View1Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every position scales with the client size, so a resize must repaint everything, and
        ' buffering keeps each tick's repaint from flickering.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Invalidate()
    End Sub

    Private Sub View1Frm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        'Lineare Farbverlauf-Pinsel-Objekt erstellen.
        'Der Farbverlauf erstreckt sich von der oberen linken
        'bis zur unteren rechten Ecke des Fensters.
        Dim RectF As New Rectangle(0, 0, sender.Width, sender.Height)
        Dim lgBrush1 As New System.Drawing.Drawing2D.LinearGradientBrush(RectF, _
        System.Drawing.Color.LightBlue, System.Drawing.Color.White, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        'Den Farbverlauf zum Malen des Rechtecks verwenden.
        e.Graphics.FillRectangle(lgBrush1, RectF)
        lgBrush1.Dispose()

        Dim i As Integer = 1
        Dim FontSize As Integer
        ' Integer assignment rounds, so a client height of 273 px gives a 9 pt font.
        FontSize = Me.ClientSize.Height / 30
        Dim Anzeigefont As New Font("Arial", FontSize)


        Dim sText As String
        Dim sAnzeige As String
        Dim sizeText As SizeF
        Dim Brush As SolidBrush = New SolidBrush(System.Drawing.Color.Black)
        Dim Display_x As Integer = 0
        ' Single, so the row pitch is not rounded on every row and 19 rows fit in each column.
        Dim Display_y As Single = 0

        For i = 1 To MaxKanal
            sText = Kanaldaten(i).Bezeichnung & " : "
            sAnzeige = Kanaldaten(i).Anzeige & " " & Kanaldaten(i).Einheit
            e.Graphics.DrawString(sText, Anzeigefont, Brush, Display_x + 10, Display_y + 10)
            sizeText = e.Graphics.MeasureString(sAnzeige, Anzeigefont)
            e.Graphics.DrawString(sAnzeige, Anzeigefont, Brush, Display_x + Me.ClientSize.Width / 2 - sizeText.Width - 10, Display_y + 10)

            ' Row pitch is a twentieth of the height, 13.65 px at 273 px.
            Display_y = Display_y + Me.ClientSize.Height / 20
            ' A row that would cross the bottom edge moves to the top of the next column.
            If Display_y > Me.ClientSize.Height - Anzeigefont.Height - 10 Then
                Display_y = 0
                Display_x = Display_x + Me.ClientSize.Width / 2
            End If
        Next
        Anzeigefont.Dispose()
        Brush.Dispose()

    End Sub

End Class
