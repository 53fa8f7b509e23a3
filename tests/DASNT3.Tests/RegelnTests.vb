''' <summary>
''' Rules that the jobs rest on: the XLS records, the port name, the ASCII hex decoding and the
''' fallbacks of the default file.
''' </summary>
Public Class RegelnTests
    Inherits ProgrammTest

    <Fact>
    Public Sub ExcelExport_SchreibtBofLabelNumberEof()
        Dim Datei As String = IO.Path.Combine(Ordner, "satz.xls")
        OpenXLS(Datei)
        XLSWriteCellLabel(1, 2, "ABC")
        XLSWriteCellNumber(3, 4, 1.5)
        CloseXLS()

        ' In the expected bytes, the LABEL record (04 02, length 11) puts the second argument
        ' first, then a zero word, length 3 and ABC. The NUMBER record holds 1.5 as a
        ' little-endian double ending F8 3F.
        Dim Erwartet As New List(Of Byte) From {&H9, &H8, &H8, 0, 0, 0, &H10, 0, 0, 0, 0, 0}
        Erwartet.AddRange({&H4, &H2, &HB, 0, 2, 0, 1, 0, 0, 0, 3, 0, &H41, &H42, &H43})
        Erwartet.AddRange({&H3, &H2, &HE, 0, 4, 0, 3, 0, 0, 0, 0, 0, 0, 0, 0, 0, &HF8, &H3F})
        Erwartet.AddRange({&HA, 0, 0, 0})
        Assert.Equal(Erwartet.ToArray(), IO.File.ReadAllBytes(Datei))
    End Sub

    <Fact>
    Public Sub PortAusListeneintrag_NimmtTextVorDemLeerzeichen()
        Dim Setup As New VerbindungsFrm
        ' Text before the first space is the port, and an empty entry gives an empty port.
        Assert.Equal("/dev/ttyUSB0", Setup.GetCOMFromText("/dev/ttyUSB0 (USB)"))
        Assert.Equal("", Setup.GetCOMFromText(""))
    End Sub

    <Fact>
    Public Sub HexToString_LaesstDasLetztePaarAusUndWirftBeiNichtHex()
        Dim Debug As New RawDataFrm
        ' 414243 gives only AB, because the last pair is left out.
        Assert.Equal("AB", Debug.HexToString("414243"))
        Assert.Throws(Of FormatException)(Function() Debug.HexToString("41ZZ43"))
    End Sub

    <Fact>
    Public Sub Voreinstellung_FehlenderKanalGibtRueckfallwerte()
        ' For a missing channel, fixed fallbacks come back. Channel 39 has EXT-8, an empty unit
        ' and 4000.
        Assert.Equal({"?", "frei", "2000", "FF0000FF"}, {LeseDefaultBezeichnung(40), LeseDefaultEinheit(40), LeseDefaultMaxWert(40), LeseDefaultFarbe(40)})
        Assert.Equal({"EXT-8", "", "4000"}, {LeseDefaultBezeichnung(39), LeseDefaultEinheit(39), LeseDefaultMaxWert(39)})
    End Sub
End Class
