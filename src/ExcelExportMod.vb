' Writes a simple binary spreadsheet file through one shared FileStream: OpenXLS creates the file
' and writes a header record, each XLSWriteCell call appends one cell record, and CloseXLS writes
' a closing record and closes the stream. Record header fields are filled in high byte first
' within each byte pair, then ChangeByteOrder swaps every pair so the file receives the low byte
' first. The cell writers and CloseXLS need OpenXLS to have set the stream first, as Test shows.
Imports System.IO

Module ExcelExportMod

    ''' <summary>
    ''' Set by OpenXLS with FileMode.Create, so an existing file of the same name is overwritten;
    ''' closed by CloseXLS.
    ''' </summary>
    Private aExcelFileStream As FileStream    'this is the Excel Data Stream

    '
    'now included a new function for handling the excel file weired byteorder
    '
    Private Sub ChangeByteOrder(ByRef bytearray As Byte())
        Dim lowerbyte, upperbyte As Byte
        Dim i As Byte
        i = 0

        ' Swaps pairs in place: with 12 bytes the upper bound is 11, so i runs 0, 2, …, 10; an
        ' unpaired last byte in an odd-length array is left as it is.
        While i < bytearray.GetUpperBound(0)
            lowerbyte = bytearray(i)
            upperbyte = bytearray(i + 1)
            bytearray(i) = upperbyte
            bytearray(i + 1) = lowerbyte
            i = i + 2
        End While
    End Sub

    '
    'Open Excel file, write Excel Header
    'INPUT: -sFilename - string holding the filename
    Public Sub OpenXLS(ByVal sFilename As String)

        Dim HeaderBytes(11) As Byte

        HeaderBytes(0) = &H8
        HeaderBytes(1) = &H9
        HeaderBytes(2) = 0
        HeaderBytes(3) = &H8
        HeaderBytes(4) = 0
        HeaderBytes(5) = 0
        HeaderBytes(6) = 0
        HeaderBytes(7) = &H10
        HeaderBytes(8) = 0
        HeaderBytes(9) = 0
        HeaderBytes(10) = 0
        HeaderBytes(11) = 0

        ' Each OpenXLS call replaces the module's stream reference with a new one.
        aExcelFileStream = New FileStream(sFilename, FileMode.Create)
        ChangeByteOrder(HeaderBytes)
        aExcelFileStream.Write(HeaderBytes, 0, 12)

    End Sub
    ''' <summary>
    ''' Writes 0A 00 00 00 after the swap and then closes the stream, so no further cell writes can
    ''' follow.
    ''' </summary>
    Public Sub CloseXLS()

        Dim ClosedBytes(3) As Byte

        ClosedBytes(0) = 0
        ClosedBytes(1) = &HA
        ClosedBytes(2) = 0
        ClosedBytes(3) = 0

        ChangeByteOrder(ClosedBytes)
        aExcelFileStream.Write(ClosedBytes, 0, 4)
        aExcelFileStream.Close()

    End Sub
    '
    'Write Cell with Double value to Excel file
    'INPUT: Columns
    '       Rows
    '       Value
    Public Sub XLSWriteCellNumber(ByVal acol As UShort, ByVal arow As UShort, ByVal avalue As Double)

        Dim CellNumBytes(9) As Byte
        Dim ValueBytes(7) As Byte

        CellNumBytes(0) = &H2
        CellNumBytes(1) = &H3
        CellNumBytes(2) = 0
        CellNumBytes(3) = &HE
        CellNumBytes(4) = 0
        CellNumBytes(5) = 0
        CellNumBytes(6) = 0
        CellNumBytes(7) = 0
        CellNumBytes(8) = 0
        CellNumBytes(9) = 0

        'bytes are in reverse oder
        ValueBytes = BitConverter.GetBytes(arow)
        ' With little-endian BitConverter output, ValueBytes(1) is the high byte. For example, row 2
        ' is stored as 00 02 here and swapped to 02 00 below.
        CellNumBytes(4) = ValueBytes(1)
        CellNumBytes(5) = ValueBytes(0)
        ValueBytes = BitConverter.GetBytes(acol)
        CellNumBytes(6) = ValueBytes(1)
        CellNumBytes(7) = ValueBytes(0)
        ' Row and column reach the file low byte first, for example row 2 as 02 00.
        ChangeByteOrder(CellNumBytes)
        aExcelFileStream.Write(CellNumBytes, 0, 10)
        'writing double value
        ValueBytes = BitConverter.GetBytes(avalue)
        aExcelFileStream.Write(ValueBytes, 0, 8)

    End Sub
    '
    'Write Cell with String value to Excel file
    'INPUT: Columns
    '       Rows
    '       Value
    Public Sub XLSWriteCellLabel(ByVal acol As UShort, ByVal arow As UShort, ByVal avalue As String)

        Dim ValueBytes(80) As Byte
        Dim CellLabelBytes(11) As Byte

        CellLabelBytes(0) = &H2
        CellLabelBytes(1) = &H4
        CellLabelBytes(2) = 0
        CellLabelBytes(3) = 0
        CellLabelBytes(4) = 0
        CellLabelBytes(5) = 0
        CellLabelBytes(6) = 0
        CellLabelBytes(7) = 0
        CellLabelBytes(8) = 0
        CellLabelBytes(9) = 0
        CellLabelBytes(10) = 0
        CellLabelBytes(11) = 0

        ' For "ABC" this is 11: the field covers header bytes 4 to 11 plus the text, so 0B 00 00
        ' 00 from GetBytes becomes 00 0B here and 0B 00 after the swap.
        ValueBytes = BitConverter.GetBytes(8 + avalue.Length)
        CellLabelBytes(2) = ValueBytes(1)
        CellLabelBytes(3) = ValueBytes(0)
        ValueBytes = BitConverter.GetBytes(arow)
        CellLabelBytes(4) = ValueBytes(1)
        CellLabelBytes(5) = ValueBytes(0)
        ValueBytes = BitConverter.GetBytes(acol)
        CellLabelBytes(6) = ValueBytes(1)
        CellLabelBytes(7) = ValueBytes(0)

        ValueBytes = BitConverter.GetBytes(avalue.Length)
        CellLabelBytes(10) = ValueBytes(1)
        CellLabelBytes(11) = ValueBytes(0)

        ChangeByteOrder(CellLabelBytes)
        aExcelFileStream.Write(CellLabelBytes, 0, 12)

        ' The buffer has at least 81 bytes, but only avalue.Length of them are written, one byte
        ' per character from Asc.
        ReDim ValueBytes(Math.Max(80, avalue.Length))

        For i As Integer = 0 To avalue.Length - 1
            ValueBytes(i) = CByte(Asc(avalue.Chars(i)))
        Next
        aExcelFileStream.Write(ValueBytes, 0, avalue.Length)

    End Sub
    Private Sub Test()

        ' Shows the required call order: open, write cells, close.
        OpenXLS("C:\TEST.XLS")
        XLSWriteCellNumber(1, 2, 12.34)
        XLSWriteCellLabel(0, 4, "ABC")
        CloseXLS()

    End Sub


End Module
