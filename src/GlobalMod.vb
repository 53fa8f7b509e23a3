' Holds the program's shared state: a record per measurement channel, display texts, conversion
' factors, serial-port settings and view options, all as module-level globals. Settings live under
' one registry key under HKEY_CURRENT_USER. LeseIni loads them and SchreibeIni saves them with
' matching value names. When a channel has no stored value, LeseKanal falls back to a
' semicolon-separated Default.txt beside the executable, which ErzeugeDefaultDatei writes.
' Default.txt must exist before LeseIni runs, because every LeseKanal call opens it.
' InitKanaldaten clears only the live measurement fields, so it does not disturb what LeseIni
' loaded.
Imports Microsoft.Win32

Module GlobalMod
	''' <summary>
	''' One record per channel. The value fields (Hextext to AnzeigeNumerisch, Gueltig and the three
	''' mean fields) are reset by InitKanaldaten. Bezeichnung, Einheit, MaxWert and Farbe are
	''' configuration, filled by LeseKanal and saved by SchreibeKanal.
	''' </summary>
	Public Structure TypKanaldaten
		Public Hextext As String
		Public Numerisch As Integer
		Public Anzeige As String
		Public AnzeigeNumerisch As Double
		Public Bezeichnung As String
		Public Einheit As String
		''' <summary>
		''' InitKanaldaten sets this to False for every channel.
		''' </summary>
		Public Gueltig As Boolean
		Public MaxWert As Integer
		Public Farbe As Color
		''' <summary>
		''' MittelWert, MittelWertSumme and MittelCounter are all reset to zero together in
		''' InitKanaldaten, so a new run starts with empty accumulators.
		''' </summary>
		Public MittelWert As Double
		Public MittelWertSumme As Double
		Public MittelCounter As Integer
	End Structure

	Private Const userRoot As String = "HKEY_CURRENT_USER"
	Private Const subkey As String = "DASNT3"
	''' <summary>
	''' Full path including the root hive name, which is the form Registry.GetValue and
	''' Registry.SetValue expect. SetValue creates the key if it is missing.
	''' </summary>
	Private Const keyName As String = userRoot & "\Software\belrorel\" & subkey

	''' <summary>
	''' Declared without a type, so it is an Object holding a dialog filter string of the form
	''' "description (*.das)|*.das".
	''' </summary>
	Public DASFileExtension = txtFileFilter & " (*.das)|*.das"
	''' <summary>
	''' A two-entry filter, so a 1-based dialog filter index of 1 selects XLS and 2 selects CSV.
	''' ExportFilterIndex defaults to 1.
	''' </summary>
	Public ExportFileExtensions = txtExportXLSFilter & " (*.XLS)|*.xls|" & txtExportCSVFilter & " (*.CSV)|*.csv"

	' Multilingualism
	Public Const txtVersionsNummer As String = "3.05"
	Public Const txtPDFHelpfile As String = "DASNT3ENG.PDF"
	Public Const txtDatei As String = "File"
	Public Const txtBeenden As String = "Quit"
	Public Const txtVerbindungseinstellungen As String = "Setup"
	Public Const txtOK As String = "OK"
	Public Const txtAbbrechen As String = "Cancel"
	Public Const txtCOMPort As String = "COM port : "
	Public Const txtNO2Calculation As String = "with NO2 calculation (instruments without NO2-sensor)"
	Public Const txtO2Bezug As String = "O2 Reference : "
	Public Const txtFahrenheit As String = "Temperature conversation °C->°F"
	Public Const txtASCIIMode As String = "ASCII-Mode"
	Public Const txtShowDebugOutput As String = "Show Debugwindow"
	Public Const txtDemoMode As String = "Demonstration mode"
	Public Const txtAnsichtWechseln As String = "Change views"
	Public Const txtVoreinstellung As String = "Set to default"
	Public Const txtNummer As String = "Number"
	Public Const txtBezeichnung As String = "Description"
	Public Const txtEinheit As String = "Unit"
	Public Const txtMaximalwert As String = "Max. value"
	Public Const txtFarbe As String = "Color"
	Public Const txtAbgastemp As String = "Temp. Gas"
	Public Const txtLambda As String = "Excess air"
	Public Const txtEta As String = "Efficiency"
	Public Const txtRaumtemp As String = "Temp. Air"
	Public Const txtVerluste As String = "Losses"
	Public Const txtTempUnit As String = "°F"
	Public Const txtReferenced As String = "referenced"
	Public Const txtMenuView As String = "View"
	Public Const txtView1 As String = "Overview"
	Public Const txtView2 As String = "Giant display"
	Public Const txtView3 As String = "Bargraph"
	Public Const txtView4 As String = "Process"
	Public Const txtMenuChannel As String = "Ch"
	Public Const txtMenuHilfe As String = "Help"
	Public Const txtMenuInfo As String = "Info"
	Public Const txtMenuHilfeAnzeigen As String = "Show Help"
	Public Const txtVersion As String = "Version"
	Public Const txtFileFilter As String = "DAS files"
	Public Const txtExportXLSFilter As String = "Excel XLS-File"
	Public Const txtExportCSVFilter As String = "Text CSV-File"
	Public Const txtGrphCopy As String = "Copy"
	Public Const txtGrphPageSetup As String = "Page Setup..."
	Public Const txtGrphPrint As String = "Print..."
	Public Const txtGrphSaveAs As String = "Save Image As..."
	Public Const txtGrphSetDefault As String = "Set Scale to Default"
	Public Const txtGrphShowVal As String = "Show Point Values"
	Public Const txtGrphUndoAll As String = "Undo All Zoom/Pan"
	Public Const txtGrphUnzoom As String = "UnZoom/UnPan"
	Public Const txtMeanValue As String = "Mean value"
	Public Const txtGrphSymbols As String = "Show Symbols"
	Public Const txtGrphLegend As String = "Show Legend"
	Public Const txtGrphSmoothing As String = "Smoothing"
	Public Const txtGrphStart As String = "Start"
	Public Const txtGrphStop As String = "Stop"
	Public Const txtGrphClear As String = "Clear"
	Public Const txtGrphLoad As String = "Load"
	Public Const txtGrphSave As String = "Save"
	Public Const txtGrphExport As String = "Export"
	Public Const txtYAchse As String = "Y-Axis"
	Public Const txtXAchse As String = "Time"
	Public Const txtDatum As String = "Date"
	Public Const txtUhrzeit As String = "Time"

	' Umrechnungsfaktoren fuer Milligramm pro Kubikmeter bei 0 Grad Celsius und 1 bar Druck
	Public Const COMGFaktor As Double = 1.25
	Public Const NOMGFaktor As Double = 1.33954
	Public Const NO2MGFaktor As Double = 2.05
	Public Const NOXMGFaktor As Double = 2.0503
	Public Const SO2MGFaktor As Double = 2.926
	Public Const CXHYMGFaktor As Double = 2.01
	Public Const NONO2Faktor As Integer = 0				' 0% vom NO ist NO2, Beispiel 20% wuerde bedeuten 20% vom NO ist NO2

	''' <summary>
	''' These three port settings come from LeseIni with defaults of 2048, 500 and 10 when no stored
	''' value exists.
	''' </summary>
	Public COMPort As String
	Public COMPortReadBufferSize As Integer
	Public COMPortReadTimeOut As Integer
	Public COMPortReceivedBytesThreshold As Integer
	Public RS232Buffer As String
	Public DRCounter As Integer
	''' <summary>
	''' VB array bounds are inclusive, so Kanaldaten has 39 slots, 0 to 38. Slot 0 is StatusKanal
	''' and slots 1 to 38 match the channel constants below.
	''' </summary>
	Public Const MaxKanal As Integer = 38
	Public Const MaxAnzeigeKanal As Integer = 8
	Public Kanaldaten(MaxKanal) As TypKanaldaten
	''' <summary>
	''' Display slots are used from 1 to MaxAnzeigeKanal by the loops in LeseIni and SchreibeIni, so
	''' index 0 of both arrays is never loaded or saved.
	''' </summary>
	Public AnzeigeKanaldaten(MaxAnzeigeKanal) As TypKanaldaten
	''' <summary>
	''' Holds one integer per display slot. The stored default is the slot's own number, so slot 3
	''' defaults to 3, the same value as TGasKanal.
	''' </summary>
	Public Anzeigekanal(MaxAnzeigeKanal) As Integer
	Public Const DezimaltrennzeichenAnzeige As String = "."

	Public TimeDataValid As Integer
	Public NO2Calculated As Boolean
	Public CelsiusToFahrenheit As Boolean
	Public ReceiveASCIIMode As Boolean
	Public ShowDebugOutput As Boolean
	Public DemoMode As Boolean
	Public MeanValue As Boolean
	Public AutoChangeView As Boolean
	Public GrphSymbols As Boolean
	Public GrphLegend As Boolean
	Public GrphSmoothing As Boolean
	Public ActiveView As Integer
	Public ExportFilterIndex As Integer
	''' <summary>
	''' Loaded with a default of 3. MaxO2Reference is not applied to it anywhere in this module.
	''' </summary>
	Public O2Reference As Double
	Public ptFormLocation As New Point
	Public Const MaxO2Reference As Integer = 20

	Public Const BaudrateBinaer As Integer = 1200
	Public Const BaudrateASCII As Integer = 9600
	''' <summary>
	''' These indexes equal the first field of the Default.txt lines, so a lookup by number finds
	''' the matching line. For example COKanal = 2 matches "2;CO;ppm;2000;FF00FF00".
	''' </summary>
	Public Const StatusKanal As Integer = 0
	Public Const O2Kanal As Integer = 1
	Public Const COKanal As Integer = 2
	Public Const TGasKanal As Integer = 3
	Public Const LambdaKanal As Integer = 4
	Public Const EtaKanal As Integer = 5
	Public Const CO2Kanal As Integer = 6
	Public Const TRaumKanal As Integer = 7
	Public Const NOKanal As Integer = 8
	Public Const SO2Kanal As Integer = 9
	Public Const NO2Kanal As Integer = 10
	Public Const CXHYKanal As Integer = 11
	Public Const VerlusteKanal As Integer = 12
	Public Const COMGKanal As Integer = 13
	Public Const COMGO2Kanal As Integer = 14
	Public Const COPPMO2Kanal As Integer = 15
	Public Const NOMGKanal As Integer = 16
	Public Const NOMGO2Kanal As Integer = 17
	Public Const NOPPMO2Kanal As Integer = 18
	Public Const NO2MGKanal As Integer = 19
	Public Const NO2MGO2Kanal As Integer = 20
	Public Const NO2PPMO2Kanal As Integer = 21
	Public Const NOXPPMKanal As Integer = 22
	Public Const NOXMGKanal As Integer = 23
	Public Const NOXPPMO2Kanal As Integer = 24
	Public Const NOXMGO2Kanal As Integer = 25
	Public Const SO2MGKanal As Integer = 26
	Public Const SO2MGO2Kanal As Integer = 27
	Public Const SO2PPMO2Kanal As Integer = 28
	Public Const CXHYMGKanal As Integer = 29
	Public Const CXHYMGO2Kanal As Integer = 30
	Public Const CXHYPPMO2Kanal As Integer = 31
	Public Const EXT1Kanal As Integer = 32
	Public Const EXT2Kanal As Integer = 33
	Public Const EXT3Kanal As Integer = 34
	Public Const EXT4Kanal As Integer = 35
	Public Const EXT5Kanal As Integer = 36
	Public Const EXT6Kanal As Integer = 37
	Public Const EXT7Kanal As Integer = 38
	Public Const DemodatenSchreiben As Boolean = False

	' Default values for each channel
	Public Const txtDefault1 As String = "1;O2;%;21;FFFF0000"
	Public Const txtDefault2 As String = "2;CO;ppm;2000;FF00FF00"
	Public Const txtDefault3 As String = "3;Gastemp;°C;200;FF0000FF"
	''' <summary>
	''' The unit here is a single space rather than empty, so it is stored and shown as a blank
	''' character.
	''' </summary>
	Public Const txtDefault4 As String = "4;Lambda; ;2;FFFF0000"
	Public Const txtDefault5 As String = "5;Eta;%;130;FF00FF00"
	Public Const txtDefault6 As String = "6;CO2;%;100;FF0000FF"

	Public Const txtDefault7 As String = "7;Roomtemp;°C;80;FFFF0000"
	Public Const txtDefault8 As String = "8;NO;ppm;4000;FF00FF00"
	Public Const txtDefault9 As String = "9;SO2;ppm;4000;FF0000FF"
	Public Const txtDefault10 As String = "10;NO2;ppm;4000;FFFF0000"
	Public Const txtDefault11 As String = "11;CxHy;ppm;4000;FF00FF00"
	Public Const txtDefault12 As String = "12;Losses;%;100;FF0000FF"

	Public Const txtDefault13 As String = "13;CO;mg/m3;4000;FFFF0000"
	Public Const txtDefault14 As String = "14;CO;mg/m3 O2 referenced;4000;FF00FF00"
	Public Const txtDefault15 As String = "15;CO;ppm O2 referenced;4000;FF0000FF"
	Public Const txtDefault16 As String = "16;NO;mg/m3;4000;FFFF0000"
	Public Const txtDefault17 As String = "17;NO;mg/m3 O2 referenced;4000;FF00FF00"
	Public Const txtDefault18 As String = "18;NO;ppm O2 referenced;4000;FF0000FF"

	Public Const txtDefault19 As String = "19;NO2;mg/m3;4000;FFFF0000"
	Public Const txtDefault20 As String = "20;NO2;mg/m3 O2 referenced;4000;FF00FF00"
	Public Const txtDefault21 As String = "21;NO2;ppm O2 referenced;4000;FF0000FF"
	Public Const txtDefault22 As String = "22;NOx;ppm;4000;FFFF0000"
	Public Const txtDefault23 As String = "23;NOx;mg/m3;4000;FF00FF00"
	Public Const txtDefault24 As String = "24;NOx;ppm O2 referenced;4000;FF0000FF"

	Public Const txtDefault25 As String = "25;NOx;mg/m3 O2 referenced;4000;FFFF0000"
	Public Const txtDefault26 As String = "26;SO2;mg/m3;4000;FF00FF00"
	Public Const txtDefault27 As String = "27;SO2;mg/m3 O2 referenced;4000;FF0000FF"
	Public Const txtDefault28 As String = "28;SO2;ppm O2 referenced;4000;FFFF0000"
	Public Const txtDefault29 As String = "29;CxHy;mg/m3;4000;FF00FF00"
	Public Const txtDefault30 As String = "30;CxHy;mg/m3 O2 referenced;4000;FF0000FF"

	Public Const txtDefault31 As String = "31;CxHy;ppm O2 referenced;4000;FFFF0000"
	''' <summary>
	''' An empty unit field still produces five fields after Split, so index 4 still holds the
	''' colour.
	''' </summary>
	Public Const txtDefault32 As String = "32;EXT-1;;4000;FF00FF00"
	Public Const txtDefault33 As String = "33;EXT-2;;4000;FF0000FF"
	Public Const txtDefault34 As String = "34;EXT-3;;4000;FFFF0000"
	Public Const txtDefault35 As String = "35;EXT-4;;4000;FF00FF00"
	Public Const txtDefault36 As String = "36;EXT-5;;4000;FF0000FF"

	Public Const txtDefault37 As String = "37;EXT-6;;4000;FFFF0000"
	Public Const txtDefault38 As String = "38;EXT-7;;4000;FF00FF00"
	''' <summary>
	''' Numbered 39, one above MaxKanal. LeseIni never requests this number.
	''' </summary>
	Public Const txtDefault39 As String = "39;EXT-8;;4000;FF0000FF"

	''' <summary>
	''' Both paths are built from the executable's folder, so they do not depend on the current
	''' working directory.
	''' </summary>
	Public Demodateiname As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "Demodata.dat")
	Public Defaultdateiname As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "Default.txt")

	''' <summary>
	''' Writing with append False replaces any existing Default.txt with the 39 default lines. The
	''' lines must keep their five fields, because the LeseDefault functions index up to field 4.
	''' </summary>
	Public Sub ErzeugeDefaultDatei()
		Dim SWriter As System.IO.StreamWriter
		SWriter = New IO.StreamWriter(Defaultdateiname, False)
		SWriter.WriteLine(txtDefault1)
		SWriter.WriteLine(txtDefault2)
		SWriter.WriteLine(txtDefault3)
		SWriter.WriteLine(txtDefault4)
		SWriter.WriteLine(txtDefault5)
		SWriter.WriteLine(txtDefault6)
		SWriter.WriteLine(txtDefault7)
		SWriter.WriteLine(txtDefault8)
		SWriter.WriteLine(txtDefault9)
		SWriter.WriteLine(txtDefault10)
		SWriter.WriteLine(txtDefault11)
		SWriter.WriteLine(txtDefault12)
		SWriter.WriteLine(txtDefault13)
		SWriter.WriteLine(txtDefault14)
		SWriter.WriteLine(txtDefault15)
		SWriter.WriteLine(txtDefault16)
		SWriter.WriteLine(txtDefault17)
		SWriter.WriteLine(txtDefault18)
		SWriter.WriteLine(txtDefault19)
		SWriter.WriteLine(txtDefault20)
		SWriter.WriteLine(txtDefault21)
		SWriter.WriteLine(txtDefault22)
		SWriter.WriteLine(txtDefault23)
		SWriter.WriteLine(txtDefault24)
		SWriter.WriteLine(txtDefault25)
		SWriter.WriteLine(txtDefault26)
		SWriter.WriteLine(txtDefault27)
		SWriter.WriteLine(txtDefault28)
		SWriter.WriteLine(txtDefault29)
		SWriter.WriteLine(txtDefault30)
		SWriter.WriteLine(txtDefault31)
		SWriter.WriteLine(txtDefault32)
		SWriter.WriteLine(txtDefault33)
		SWriter.WriteLine(txtDefault34)
		SWriter.WriteLine(txtDefault35)
		SWriter.WriteLine(txtDefault36)
		SWriter.WriteLine(txtDefault37)
		SWriter.WriteLine(txtDefault38)
		SWriter.WriteLine(txtDefault39)
		SWriter.Close()
	End Sub

	''' <summary>
	''' Scans Default.txt line by line and returns field 1 of the first line whose number matches.
	''' If no line matches it returns "?". If the file is missing, the StreamReader constructor
	''' throws and nothing is returned.
	''' </summary>
	Public Function LeseDefaultBezeichnung(ByVal Kanalnummer As Integer) As String
		Dim StreamInhalt As String
		Dim StreamArray() As String
		Dim StreamNummer As String
		Dim liesBezeichnung As String = "?"
		Dim SReader As System.IO.StreamReader

		' With ASCII decoding, any byte above 127 comes out as '?'. None of the default names
		' contain such characters.
		SReader = New IO.StreamReader(Defaultdateiname, System.Text.Encoding.ASCII)
		Do While SReader.EndOfStream = False
			StreamInhalt = SReader.ReadLine
			StreamArray = StreamInhalt.Split(";")
			StreamNummer = StreamArray(0)
			' This is a text comparison, so a line numbered "04" would not match channel 4.
			If StreamNummer = Kanalnummer.ToString Then
				' A matching line with fewer fields than needed throws IndexOutOfRangeException
				' here. The same holds for fields 2, 3 and 4 in the functions below.
				liesBezeichnung = StreamArray(1)
				Exit Do
			End If
		Loop
		SReader.Close()
		Return liesBezeichnung
	End Function

	''' <summary>
	''' Same scan as LeseDefaultBezeichnung but returns field 2, falling back to "frei". For
	''' example, channel 3 returns "°C".
	''' </summary>
	Public Function LeseDefaultEinheit(ByVal Kanalnummer As Integer) As String
		Dim StreamInhalt As String
		Dim StreamArray() As String
		Dim StreamNummer As String
		Dim liesEinheit As String = "frei"
		Dim SReader As System.IO.StreamReader

		' The False argument selects the overload that turns off byte-order-mark detection, so the
		' reader decodes with its default encoding.
		SReader = New IO.StreamReader(Defaultdateiname, False)
		Do While SReader.EndOfStream = False
			StreamInhalt = SReader.ReadLine
			StreamArray = StreamInhalt.Split(";")
			StreamNummer = StreamArray(0)
			If StreamNummer = Kanalnummer.ToString Then
				liesEinheit = StreamArray(2)
				Exit Do
			End If
		Loop
		SReader.Close()
		Return liesEinheit
	End Function

	''' <summary>
	''' Returns the maximum as text, falling back to "2000". LeseKanal converts it with CInt, so a
	''' non-numeric field throws there.
	''' </summary>
	Public Function LeseDefaultMaxWert(ByVal Kanalnummer As Integer) As String
		Dim StreamInhalt As String
		Dim StreamArray() As String
		Dim StreamNummer As String
		Dim liesMaxWert As String = "2000"
		Dim SReader As System.IO.StreamReader

		SReader = New IO.StreamReader(Defaultdateiname)
		Do While SReader.EndOfStream = False
			StreamInhalt = SReader.ReadLine
			StreamArray = StreamInhalt.Split(";")
			StreamNummer = StreamArray(0)
			If StreamNummer = Kanalnummer.ToString Then
				liesMaxWert = StreamArray(3)
				Exit Do
			End If
		Loop
		SReader.Close()
		Return liesMaxWert
	End Function

	''' <summary>
	''' Returns field 4 as hex ARGB text, falling back to "FF0000FF", which is opaque blue.
	''' </summary>
	Public Function LeseDefaultFarbe(ByVal Kanalnummer As Integer) As String
		Dim StreamInhalt As String
		Dim StreamArray() As String
		Dim StreamNummer As String
		Dim liesFarbe As String = "FF0000FF"
		Dim SReader As System.IO.StreamReader

		SReader = New IO.StreamReader(Defaultdateiname)
		Do While SReader.EndOfStream = False
			StreamInhalt = SReader.ReadLine
			StreamArray = StreamInhalt.Split(";")
			StreamNummer = StreamArray(0)
			If StreamNummer = Kanalnummer.ToString Then
				liesFarbe = StreamArray(4)
				Exit Do
			End If
		Loop
		SReader.Close()
		Return liesFarbe
	End Function

	''' <summary>
	''' Fills the four configuration fields of one channel from value names built as RegName plus a
	''' suffix. The default arguments are evaluated before each GetValue call, so Default.txt is
	''' opened four times per channel even when every registry value exists.
	''' </summary>
	Public Sub LeseKanal(ByVal Kanalnummer As Integer, ByVal RegName As String)
		Dim iFarbe As Integer
		Dim liesFarbe As String

		Kanaldaten(Kanalnummer).Bezeichnung = CStr(Registry.GetValue(keyName, RegName + "Name", LeseDefaultBezeichnung(Kanalnummer)))
		' The value names use the display constants txtEinheit and txtFarbe as suffixes. Changing
		' those texts changes which registry values are read and written, so stored settings would
		' no longer be found.
		Kanaldaten(Kanalnummer).Einheit = CStr(Registry.GetValue(keyName, RegName + txtEinheit, LeseDefaultEinheit(Kanalnummer)))
		Kanaldaten(Kanalnummer).MaxWert = CInt(Registry.GetValue(keyName, RegName + "Max", LeseDefaultMaxWert(Kanalnummer)))
		liesFarbe = CStr(Registry.GetValue(keyName, RegName + txtFarbe, LeseDefaultFarbe(Kanalnummer)))
		' The "&h" prefix makes Val read the text as hexadecimal. The resulting 32-bit word goes
		' to Color.FromArgb, which takes alpha from the top byte.
		iFarbe = CInt(Val("&h" & liesFarbe))
		Kanaldaten(Kanalnummer).Farbe = Color.FromArgb(iFarbe)
	End Sub

	''' <summary>
	''' The mirror of LeseKanal, using the same four value names. MaxWert is an Integer, so SetValue
	''' stores it as a DWORD, while the other values are stored as strings.
	''' </summary>
	Public Sub SchreibeKanal(ByVal Kanalnummer As Integer, ByVal RegName As String)
		Dim iFarbe As Integer
		Dim farbstr As String

		Registry.SetValue(keyName, RegName + "Name", Kanaldaten(Kanalnummer).Bezeichnung)
		Registry.SetValue(keyName, RegName + txtEinheit, Kanaldaten(Kanalnummer).Einheit)
		Registry.SetValue(keyName, RegName + "Max", Kanaldaten(Kanalnummer).MaxWert)

		' ToArgb gives a signed value, and "x" formats its bits as lowercase hex. Opaque red is
		' -65536, which is written as "ffff0000", and LeseKanal's "&h" parse reads it back.
		iFarbe = Kanaldaten(Kanalnummer).Farbe.ToArgb
		farbstr = iFarbe.ToString("x")
		Registry.SetValue(keyName, RegName + txtFarbe, farbstr)
	End Sub

	''' <summary>
	''' Any exception is caught by the empty Catch, so loading stops at the failing step and every
	''' later global keeps its previous value. A missing Default.txt stops it at the first LeseKanal
	''' call.
	''' </summary>
	Public Sub LeseIni()
		Try
			' Writing this value first makes sure the key exists. Registry.GetValue returns
			' Nothing rather than the default when the key itself is missing, but returns the
			' supplied default when only the value name is missing.
			Registry.SetValue(keyName, "FirstStart", "x")
			COMPort = CStr(Registry.GetValue(keyName, "COM", ""))
			TimeDataValid = CInt(Registry.GetValue(keyName, "TimeDataValid", 5))
			O2Reference = CDbl(Registry.GetValue(keyName, "O2Reference", 3))
			' SetValue stores Boolean and Double values as their text form, so CBool and CDbl
			' convert that text back on the next start.
			NO2Calculated = CBool(Registry.GetValue(keyName, "NO2Calculated", False))
			CelsiusToFahrenheit = CBool(Registry.GetValue(keyName, "CelsiusToFahrenheit", False))
			ReceiveASCIIMode = CBool(Registry.GetValue(keyName, "ReceiveASCII", False))
			ShowDebugOutput = CBool(Registry.GetValue(keyName, "ShowDebugOutput", False))
			DemoMode = CBool(Registry.GetValue(keyName, "DemoMode", False))
			AutoChangeView = CBool(Registry.GetValue(keyName, "AutoChangeView", False))
			MeanValue = CBool(Registry.GetValue(keyName, "MeanValue", False))
			ActiveView = CInt(Registry.GetValue(keyName, "ActiveView", 1))
			GrphSymbols = CBool(Registry.GetValue(keyName, "Symbols", False))
			GrphLegend = CBool(Registry.GetValue(keyName, "Legend", False))
			GrphSmoothing = CBool(Registry.GetValue(keyName, txtGrphSmoothing, False))
			ExportFilterIndex = CInt(Registry.GetValue(keyName, "ExportFilterIndex", 1))
			COMPortReadBufferSize = CInt(Registry.GetValue(keyName, "ReadBufferSize", 2048))
			COMPortReadTimeOut = CInt(Registry.GetValue(keyName, "ReadTimeOut", 500))
			COMPortReceivedBytesThreshold = CInt(Registry.GetValue(keyName, "ReceivedBytesThreshold", 10))
			' Channel 0 (StatusKanal) has no stored settings. Each registry name here must match
			' the one used in SchreibeIni exactly, including the irregular "O2ref" and "O2Bez"
			' spellings.
			LeseKanal(O2Kanal, "O2%Channel")
			LeseKanal(COKanal, "COChannel")
			LeseKanal(TGasKanal, "TGasChannel")
			LeseKanal(LambdaKanal, "LambdaChannel")
			LeseKanal(EtaKanal, "EtaChannel")
			LeseKanal(CO2Kanal, "CO2%Channel")
			LeseKanal(TRaumKanal, "TRoomChannel")
			LeseKanal(NOKanal, "NOppmChannel")
			LeseKanal(SO2Kanal, "SO2ppmChannel")
			LeseKanal(NO2Kanal, "NO2ppmChannel")
			LeseKanal(CXHYKanal, "CxHyChannel")
			LeseKanal(VerlusteKanal, "LossesChannel")
			LeseKanal(COMGKanal, "COmg/m3Channel")
			LeseKanal(COMGO2Kanal, "COmg/m3O2refChannel")
			LeseKanal(COPPMO2Kanal, "COppmO2bezChannel")
			LeseKanal(NOMGKanal, "NOmg/m3Channel")
			LeseKanal(NOMGO2Kanal, "NOmg/m3O2bezChannel")
			LeseKanal(NOPPMO2Kanal, "NOppmO2bezChannel")
			LeseKanal(NO2MGKanal, "NO2mg/m3Channel")
			LeseKanal(NO2MGO2Kanal, "NO2mg/m3O2bezChannel")
			LeseKanal(NO2PPMO2Kanal, "NO2ppmO2bezChannel")
			LeseKanal(NOXPPMKanal, "NOxppmChannel")
			LeseKanal(NOXMGKanal, "NOxmg/m3Channel")
			LeseKanal(NOXPPMO2Kanal, "NOxppmO2bezChannel")
			LeseKanal(NOXMGO2Kanal, "NOxmg/m3O2bezChannel")
			LeseKanal(SO2MGKanal, "SO2mg/m3Channel")
			LeseKanal(SO2MGO2Kanal, "SO2mg/m3O2bezChannel")
			LeseKanal(SO2PPMO2Kanal, "SO2ppmO2bezChannel")
			LeseKanal(CXHYMGKanal, "CxHymg/m3Channel")
			LeseKanal(CXHYMGO2Kanal, "CxHymg/m3O2BezChannel")
			LeseKanal(CXHYPPMO2Kanal, "CxHyppmO2bezChannel")
			LeseKanal(EXT1Kanal, "EXT-1Channel")
			LeseKanal(EXT2Kanal, "EXT-2Channel")
			LeseKanal(EXT3Kanal, "EXT-3Channel")
			LeseKanal(EXT4Kanal, "EXT-4Channel")
			LeseKanal(EXT5Kanal, "EXT-5Channel")
			LeseKanal(EXT6Kanal, "EXT-6Channel")
			LeseKanal(EXT7Kanal, "EXT-7Channel")
			' Restores display slots 1 to 8. A slot with nothing stored defaults to its own index.
			For i As Integer = 1 To MaxAnzeigeKanal
				Anzeigekanal(i) = CInt(Registry.GetValue(keyName, "ViewChannel" & i.ToString, i))
			Next
		Catch ex As Exception

		End Try

	End Sub

	''' <summary>
	''' Writes the same value names LeseIni reads, with the same swallow-all Catch, so a failure
	''' silently skips the remaining writes.
	''' </summary>
	Public Sub SchreibeIni()
		Try
			Registry.SetValue(keyName, "COM", COMPort)
			Registry.SetValue(keyName, "TimeDataValid", TimeDataValid)
			Registry.SetValue(keyName, "O2Reference", O2Reference)
			Registry.SetValue(keyName, "NO2Calculated", NO2Calculated)
			Registry.SetValue(keyName, "CelsiusToFahrenheit", CelsiusToFahrenheit)
			Registry.SetValue(keyName, "ReceiveASCII", ReceiveASCIIMode)
			Registry.SetValue(keyName, "ShowDebugOutput", ShowDebugOutput)
			Registry.SetValue(keyName, "DemoMode", DemoMode)
			Registry.SetValue(keyName, "AutoChangeView", AutoChangeView)
			Registry.SetValue(keyName, "MeanValue", MeanValue)
			Registry.SetValue(keyName, "ActiveView", ActiveView)
			Registry.SetValue(keyName, "Symbols", GrphSymbols)
			Registry.SetValue(keyName, "Legend", GrphLegend)
			Registry.SetValue(keyName, txtGrphSmoothing, GrphSmoothing)
			Registry.SetValue(keyName, "ExportFilterIndex", ExportFilterIndex)
			Registry.SetValue(keyName, "ReadBufferSize", COMPortReadBufferSize)
			Registry.SetValue(keyName, "ReadTimeOut", COMPortReadTimeOut)
			Registry.SetValue(keyName, "ReceivedBytesThreshold", COMPortReceivedBytesThreshold)
			SchreibeKanal(O2Kanal, "O2%Channel")
			SchreibeKanal(COKanal, "COChannel")
			SchreibeKanal(TGasKanal, "TGasChannel")
			SchreibeKanal(LambdaKanal, "LambdaChannel")
			SchreibeKanal(EtaKanal, "EtaChannel")
			SchreibeKanal(CO2Kanal, "CO2%Channel")
			SchreibeKanal(TRaumKanal, "TRoomChannel")
			SchreibeKanal(NOKanal, "NOppmChannel")
			SchreibeKanal(SO2Kanal, "SO2ppmChannel")
			SchreibeKanal(NO2Kanal, "NO2ppmChannel")
			SchreibeKanal(CXHYKanal, "CxHyChannel")
			SchreibeKanal(VerlusteKanal, "LossesChannel")
			SchreibeKanal(COMGKanal, "COmg/m3Channel")
			SchreibeKanal(COMGO2Kanal, "COmg/m3O2refChannel")
			SchreibeKanal(COPPMO2Kanal, "COppmO2bezChannel")
			SchreibeKanal(NOMGKanal, "NOmg/m3Channel")
			SchreibeKanal(NOMGO2Kanal, "NOmg/m3O2bezChannel")
			SchreibeKanal(NOPPMO2Kanal, "NOppmO2bezChannel")
			SchreibeKanal(NO2MGKanal, "NO2mg/m3Channel")
			SchreibeKanal(NO2MGO2Kanal, "NO2mg/m3O2bezChannel")
			SchreibeKanal(NO2PPMO2Kanal, "NO2ppmO2bezChannel")
			SchreibeKanal(NOXPPMKanal, "NOxppmChannel")
			SchreibeKanal(NOXMGKanal, "NOxmg/m3Channel")
			SchreibeKanal(NOXPPMO2Kanal, "NOxppmO2bezChannel")
			SchreibeKanal(NOXMGO2Kanal, "NOxmg/m3O2bezChannel")
			SchreibeKanal(SO2MGKanal, "SO2mg/m3Channel")
			SchreibeKanal(SO2MGO2Kanal, "SO2mg/m3O2bezChannel")
			SchreibeKanal(SO2PPMO2Kanal, "SO2ppmO2bezChannel")
			SchreibeKanal(CXHYMGKanal, "CxHymg/m3Channel")
			SchreibeKanal(CXHYMGO2Kanal, "CxHymg/m3O2BezChannel")
			SchreibeKanal(CXHYPPMO2Kanal, "CxHyppmO2bezChannel")
			SchreibeKanal(EXT1Kanal, "EXT-1Channel")
			SchreibeKanal(EXT2Kanal, "EXT-2Channel")
			SchreibeKanal(EXT3Kanal, "EXT-3Channel")
			SchreibeKanal(EXT4Kanal, "EXT-4Channel")
			SchreibeKanal(EXT5Kanal, "EXT-5Channel")
			SchreibeKanal(EXT6Kanal, "EXT-6Channel")
			SchreibeKanal(EXT7Kanal, "EXT-7Channel")

			' Saved as DWORD values, which CInt in LeseIni reads back directly.
			For i As Integer = 1 To MaxAnzeigeKanal
				Registry.SetValue(keyName, "ViewChannel" & i.ToString, Anzeigekanal(i))
			Next
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Covers every slot from 0 to MaxKanal but leaves the name, unit, maximum and colour
	''' untouched, so it can run after LeseIni without losing the loaded configuration.
	''' </summary>
	Public Sub InitKanaldaten()
		For i As Integer = StatusKanal To MaxKanal
			Kanaldaten(i).Hextext = "0000"
			Kanaldaten(i).Numerisch = 0
			Kanaldaten(i).Anzeige = "0"
			Kanaldaten(i).AnzeigeNumerisch = 0
			Kanaldaten(i).MittelCounter = 0
			Kanaldaten(i).MittelWertSumme = 0
			Kanaldaten(i).MittelWert = 0
			Kanaldaten(i).Gueltig = False
		Next
	End Sub

	''' <summary>
	''' Returns the serial port names the system currently reports through SerialPort.GetPortNames,
	''' which may be an empty array.
	''' </summary>
	Public Function HolePortNamen() As String()
		Return IO.Ports.SerialPort.GetPortNames
	End Function
End Module
