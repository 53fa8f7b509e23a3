Public Class clsDigitalClock
    Inherits System.Object

#Region "  Class Methods and Variables  "

    ''' <summary>
    ''' Each row is a digit from 0 to 9 and each column a segment index into apt, with 1 meaning the
    ''' segment is lit; for example row 1 lights only segments 2 and 5, the two right verticals.
    ''' </summary>
    Private Shared bySegment(,) As Byte = New Byte(,) {{1, 1, 1, 0, 1, 1, 1}, _
                    {0, 0, 1, 0, 0, 1, 0}, _
                    {1, 0, 1, 1, 1, 0, 1}, _
                    {1, 0, 1, 1, 0, 1, 1}, _
                    {0, 1, 1, 1, 0, 1, 0}, _
                    {1, 1, 0, 1, 0, 1, 1}, _
                    {1, 1, 0, 1, 1, 1, 1}, _
                    {1, 0, 1, 0, 0, 1, 0}, _
                    {1, 1, 1, 1, 1, 1, 1}, _
                    {1, 1, 1, 1, 0, 1, 1}}

    Private ReadOnly apt(6)() As Point
    Private ReadOnly g As Graphics

#End Region

    ''' <summary>
    ''' The Graphics passed here is kept for every later measure and draw, so it must stay valid
    ''' while this object is used.
    ''' </summary>
    Public Sub New(ByVal g As Graphics)

        ' Now we're going to populate the array of points.
        ' Note that these points are scaled for a font size of
        ' 72, and depend on their device being a screen with
        ' horizontal and vertical resolution of 96 pixels per inch.

        Me.g = g

        ' Top horizontal segment.
        apt(0) = New Point() {New Point(3, 2), New Point(39, 2), _
            New Point(31, 10), New Point(11, 10)}
        ' Upper-left vertical segment.
        apt(1) = New Point() {New Point(2, 3), New Point(10, 11), _
            New Point(10, 31), New Point(2, 35)}
        ' Upper-right vertical segment.
        apt(2) = New Point() {New Point(40, 3), New Point(40, 35), _
            New Point(32, 31), New Point(32, 11)}
        ' Middle horizontal segment.
        apt(3) = New Point() {New Point(3, 36), New Point(11, 32), _
            New Point(31, 32), New Point(39, 36), _
            New Point(31, 40), New Point(11, 40)}
        ' Lower-left vertical segment.
        apt(4) = New Point() {New Point(2, 37), New Point(10, 41), _
            New Point(10, 61), New Point(2, 69)}
        ' Lower-right vertical segment.
        apt(5) = New Point() {New Point(40, 37), New Point(40, 69), _
            New Point(32, 61), New Point(32, 41)}
        ' Bottom horizontal segment.
        apt(6) = New Point() {New Point(11, 62), New Point(31, 62), _
            New Point(39, 70), New Point(3, 70)}
    End Sub

    ''' <summary>
    ''' Only digits and dots add width, matching the characters DrawSegmentString draws, so any
    ''' other character is skipped by both. The height is one em in pixels.
    ''' </summary>
    Public Function MeasureString(ByVal str As String, ByVal fnt As Font) As SizeF

        Dim ch As Char
        Dim sizf As New SizeF(0, g.DpiY * fnt.SizeInPoints / 72)

        ' We scan through the string, checking for digits or dots.
        For Each ch In str

            If Char.IsDigit(ch) Then
                ' Glyphs are designed on a 72-unit em, so 42 units scale by DpiX times points over
                ' 72 twice; at 96 DPI and 36 points a digit is 28 pixels wide and a dot 8.
                sizf.Width += 42 * g.DpiX * fnt.SizeInPoints / 72 / _
                              72
            ElseIf ch.Equals("."c) Then
                sizf.Width += 12 * g.DpiX * fnt.SizeInPoints / 72 / _
                              72
            End If

        Next ch

        ' We are now in a position to return the size of the
        ' segmented string.
        Return sizf
    End Function

    Public Sub DrawSegmentString(ByVal str As String, _
        ByVal fnt As Font, ByVal br As Brush, ByVal x As Single, _
        ByVal y As Single)
        Dim ch As Char

        For Each ch In str
            If Char.IsDigit(ch) Then
                x = Number(AscW(ch) - AscW("0"c), fnt, br, x, y)

            ElseIf ch.Equals("."c) Then
                x = DecimalPoint(fnt, br, x, y)
            End If

        Next ch
    End Sub

    Sub DrawRoundedRectangle(ByVal aSize As Size)
        Dim br As New SolidBrush(Color.Black)
        ' The rectangle is inset 5 pixels on every side, so a 200 by 100 area gives a 190 by 90
        ' rectangle with 10 pixel corners.
        Dim Rahmen As Region = GetRoundedRect(New Rectangle(5, 5, aSize.Width - 10, aSize.Height - 10), 10)
        g.FillRegion(br, Rahmen)
        Rahmen.Dispose()
        br.Dispose()
    End Sub

    ''' <summary>
    ''' num must be 0 to 9, since it selects the row of bySegment. The returned advance must stay
    ''' equal to the digit width used in MeasureString, or measured and drawn strings disagree.
    ''' </summary>
    Private Function Number(ByVal num As Integer, _
        ByVal fnt As Font, ByVal br As Brush, ByVal x As Single, _
        ByVal y As Single) As Single
        Dim i As Integer

        ' First, fill in the seven segments.
        For i = 0 To apt.GetUpperBound(0)
            If bySegment(num, i) = 1 Then Fill(apt(i), fnt, br, x, y)
        Next i

        ' Now return the new horizontal position.
        Return x + 42 * g.DpiX * fnt.SizeInPoints / 72 / 72
    End Function

    Private Function DecimalPoint(ByVal fnt As Font, ByVal br As Brush, _
        ByVal x As Single, ByVal y As Single) As Single
        Dim i As Integer
        Dim apt2(1)() As Point
        Dim Bas As Integer = 70

        ' The dot is a 6 by 10 unit square whose bottom sits on unit 70, the same baseline as the
        ' bottom segment.
        apt2(1) = New Point() {New Point(2, Bas), _
        New Point(8, Bas), New Point(8, Bas - 10), New Point(2, Bas - 10)}


        ' Fill the polygon. 
        For i = 1 To apt2.GetUpperBound(0)
            Fill(apt2(i), fnt, br, x, y)
        Next i

        ' Return the new horizontal position.

        Return x + 12 * g.DpiX * fnt.SizeInPoints / 72 / 72
    End Function

    Private Sub Fill(ByVal apt() As Point, _
        ByVal fnt As Font, ByVal br As Brush, ByVal x As Single, _
        ByVal y As Single)
        Dim ptf(apt.GetUpperBound(0)) As PointF
        Dim i As Integer

        ' Calculate the actual place on the screen to draw the segment.

        For i = 0 To apt.GetUpperBound(0)
            ' X scales with DpiX and Y with DpiY, so segments keep their shape on devices whose
            ' two resolutions differ.
            ptf(i).X = x + apt(i).X * g.DpiX * fnt.SizeInPoints / 72 / 72
            ptf(i).Y = y + apt(i).Y * g.DpiY * fnt.SizeInPoints / 72 / 72
        Next i

        ' Draw the segment.

        g.FillPolygon(br, ptf)
    End Sub

    ''' <summary>
    ''' Radius must not exceed half the rectangle's width or height, or the corner arcs overlap.
    ''' Arcs are added clockwise from the top left, the path joins them with straight lines, and
    ''' CloseFigure supplies the left edge.
    ''' </summary>
    Private Function GetRoundedRect(ByVal BaseRect As Rectangle, _
    ByVal Radius As Integer) As Region

        ' create a new path
        Dim RoundRect As New System.Drawing.Drawing2D.GraphicsPath()
        With RoundRect
            ' Use one corner as a starting point
            Dim Corner As New Rectangle(BaseRect.Location, _
                                    New Size(Radius + Radius, Radius + Radius))

            ' Starting with the top left corner, and then in the clockwise 
            ' direction, define the four corners.

            ' top left
            .AddArc(Corner, 180, 90)

            ' top right
            Corner.X = BaseRect.Right - (Radius + Radius)
            .AddArc(Corner, 270, 90)

            ' bottom right
            Corner.Y = BaseRect.Bottom - (Radius + Radius)
            .AddArc(Corner, 0, 90)

            ' bottom left
            Corner.X = BaseRect.Left
            .AddArc(Corner, 90, 90)

            .CloseFigure()
        End With

        ' Return a region based on the path.
        GetRoundedRect = New Region(RoundRect)
        RoundRect.Dispose()
    End Function

End Class
