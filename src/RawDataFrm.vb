''' <summary>
''' Turns raw input into a table of measurement channels and refreshes it on every timer tick. Each
''' tick takes one frame from the shared receive buffer or one line from the demo file. In hex mode
''' frames are delimited by FFFF; in ASCII mode by the byte 0D. The frame is put in Data, and
''' fixed-position fields are parsed from it into the shared Kanaldaten array. DatenDarstellen then
''' applies a staleness timeout keyed on LastValid, derives the computed channels in index order,
''' feeds running means, fills the grid and copies the selected channels into AnzeigeKanaldaten.
''' Later channels read values that earlier rows produced in the same pass, so the row order in
''' DatenDarstellen must be kept.
''' </summary>
Public Class RawDataFrm
    ''' <summary>
    ''' Current frame text. HoleWertHexAsString and HoleWertDezAsString read fixed offsets from it,
    ''' so it must hold the layout "timestamp, space, payload" whenever they run.
    ''' </summary>
    Dim Data As String
    ''' <summary>
    ''' Always 19 characters in the pattern used below; together with the following space, this puts
    ''' the payload at offset 20 in Data.
    ''' </summary>
    Dim DateStr As String
    ''' <summary>
    ''' Time of the last accepted frame, compared against TimeDataValid in DatenDarstellen. It
    ''' starts at the default Date value, so every channel counts as stale until the first frame is
    ''' accepted.
    ''' </summary>
    Dim LastValid As Date
    ''' <summary>
    ''' Open reader during demo playback. It is set back to Nothing at end of file, so the next tick
    ''' reopens the file from the start.
    ''' </summary>
    Dim Demodatei As IO.StreamReader

    ''' <summary>
    ''' Drives the whole receive cycle. It updates the status label, renders, and then either
    ''' replays one demo line or tries to cut one complete frame out of RS232Buffer, parse it and
    ''' render again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Alle 3 Sekungen mal schauen

        Dim ZeichenNr As Integer
        Dim s As String = MainFrm.SerialPort1.PortName + " " + MainFrm.SerialPort1.BaudRate.ToString


        If MainFrm.SerialPort1.IsOpen Then
            s += " open"
        Else
            s += " close"
        End If

        ' Label4 shows port name, baud rate, open state and the DRCounter packet count.
        Label4.Text = s + "  Received Packets : " + DRCounter.ToString

        ' Rendering before any parsing keeps the grid and the timeout check current even on ticks
        ' that leave early because no complete frame has arrived yet.
        DatenDarstellen()

        If DemoMode Then
            ' The second argument False turns off encoding detection from byte-order marks. The
            ' reader is created once per pass through the file, not once per tick.
            If Demodatei Is Nothing Then Demodatei = New IO.StreamReader(Demodateiname, False)
            ' Only one line is consumed per tick, so demo data replays at the timer rate. Lines go
            ' to DatenAuswertenHex unchanged, so they must already carry the hex-mode layout,
            ' timestamp prefix included, for the field offsets to match.
            If Demodatei.Peek >= 0 Then
                Data = Demodatei.ReadLine
                LastValid = Now
                DatenAuswertenHex()
                DatenDarstellen()
            Else
                ' At end of file the reader is closed and cleared. This tick shows nothing new,
                ' and the next tick restarts playback from the first line.
                Demodatei.Close()
                Demodatei = Nothing

            End If


            ' In demo mode the serial buffer is never examined.
            Exit Sub
        End If


        ' RS232Buffer holds the received bytes as hex text. Both branches below search that text
        ' for delimiters, and both clear it after a frame is taken or an error occurs.
        If RS232Buffer <> "" Then
            If ReceiveASCIIMode = True Then
                Dim s1 As String = ""
                Dim s2 As String = ""
                ' Each hex pair 0D becomes the single marker @. A frame is then everything between
                ' the first and the second marker.
                s1 = RS232Buffer.Replace("0D", "@")
                ZeichenNr = s1.IndexOf("@")

                ' Check if first terminating character is present
                ' otherwise the start of the string is unknown and thus the string cannot be correctly evaluated
                If ZeichenNr = -1 Then
                    ' No initializing charcter
                    Exit Sub
                End If

                ' haben noch eine Chance :-)
                s2 = s1.Substring(ZeichenNr + 1)
                ZeichenNr = s2.IndexOf("@")

                ' check if a second termination character is present
                ' otherwise the string doesn't seem to be complete
                If ZeichenNr = -1 Then
                    ' no second terminator detected - string is not complete
                    Exit Sub
                End If

                ' eigentlich sollte jetzt die Nachricht komplett sein, vorne ein @
                ' und irgendwo weiter hinten ein zweites @

                Try
                    ' alles vor dem ersten @ kann gelöscht werden
                    ' erstmal vom Anfang die Formatierungszeichen und die Adresse rausschneiden
                    ' und natürlich auch die CRCs

                    Data = s2.Substring(2, ZeichenNr)
                    ' String auswerten
                    DateStr = Format(Now, "dd MM yyyy HH:mm:ss")
                    ' Data was cut from s2 starting two characters after the first marker and
                    ' spanning ZeichenNr characters. If that range runs past the end of s2,
                    ' Substring throws and the Catch drops the whole buffer. HexToString then
                    ' turns the hex pairs into characters.
                    Data = HexToString(Data)
                    ' The timestamp plus a space puts 20 characters ahead of the decoded text.
                    ' That is why the ASCII field offsets in DatenAuswertenASCII start at 29. The
                    ' appended number is the length of the decoded text alone.
                    Data = DateStr + " " + Data + " " + Data.Length.ToString
                    ' Label1 shows the frame beneath the column rulers set in RawDataFrm_Load, so
                    ' field positions can be read off directly.
                    Label1.Text = Data
                    DatenAuswertenASCII()

                    ' String entfernen
                    RS232Buffer = ""
                    ' LastValid moves forward only after decoding and evaluation finished without
                    ' an exception.
                    LastValid = Now

                Catch ex As Exception
                    ' Maybe invalid index accessed
                    RS232Buffer = ""
                End Try

            End If


            ' Hex mode: frames are separated by the pattern FFFF.
            If ReceiveASCIIMode = False Then
                ' Replace scans left to right without overlap. For example, "FFFFFF" becomes
                ' "@FF", and a run of eight F becomes "@@".
                RS232Buffer = RS232Buffer.Replace("FFFF", "@")

                Try
                    ' If there is no marker, IndexOf gives -1 and Substring(0) below keeps the
                    ' whole buffer.
                    ZeichenNr = RS232Buffer.IndexOf("@")

                    ' vom Anfang den FF FF Bereich incl. @ als wert 0 löschen
                    RS232Buffer = RS232Buffer.Substring(ZeichenNr + 1)
                    ' If no closing marker follows, ZeichenNr is -1 and Substring(0, -1) throws.
                    ' The Catch then shows the message and empties the buffer.
                    ZeichenNr = RS232Buffer.IndexOf("@")
                    Data = RS232Buffer.Substring(0, ZeichenNr)

                    ' beim nächsten mal mit dem letzten @ anfangen
                    RS232Buffer = RS232Buffer.Substring(ZeichenNr)

                    ' String auswerten
                    DateStr = Format(Now, "dd MM yyyy HH:mm:ss")

                    ' wenn die Länge ungerade ist, dann nicht auswerten
                    If Data.Length Mod 2 > 0 Then
                        ' The buffer now starts at the closing marker and is kept for the next
                        ' tick. LastValid is not advanced, so repeated rejects eventually trigger
                        ' the timeout.
                        Exit Sub
                    End If

                    ' wenn der String mit einem F beginnt, kann es nicht  lange stimmen :-)
                    If Data.Length > 0 Then
                        If Data(0) = "F" Then
                            Exit Sub
                        End If
                    End If

                    ' The frame gets the same 20-character prefix as in ASCII mode. With 48 hex
                    ' characters the result is "dd MM yyyy HH:mm:ss <48 hex chars> 48", and field
                    ' 1 starts at offset 20.
                    Data = DateStr + " " + Data + " " + Data.Length.ToString
                    Label1.Text = Data
                    ' After a successful parse the buffer is cleared entirely. Anything received
                    ' after the closing marker is discarded rather than kept for the next tick.
                    DatenAuswertenHex()
                    RS232Buffer = ""
                    LastValid = Now

                Catch ex As Exception
                    ' error in data receiving - do nothing
                    Label1.Text = ex.Message

                    ' clear buffer
                    RS232Buffer = ""

                End Try
            End If
        End If
        ' The second render shows the values just parsed within the same tick.
        DatenDarstellen()
    End Sub

    ''' <summary>
    ''' Converts each pair of hex digits to one character via Chr. The loop ends at Length-3, so the
    ''' final pair is never converted: "414243" gives "AB". With an odd length, the trailing single
    ''' digit is skipped as well. A non-hex pair throws, and the exception reaches the caller's
    ''' Catch.
    ''' </summary>
    Public Function HexToString(ByVal s As String) As String
        Dim p As Integer
        Dim sErgebnis As String = ""

        For p = 0 To s.Length - 3 Step 2
            sErgebnis += Chr(Convert.ToByte(s.Chars(p) + s.Chars(p + 1), 16))
        Next
        Return sErgebnis
    End Function

    ''' <summary>
    ''' Field n (1-based) is four hex characters starting at 20 + (n - 1) * 4. So n = 1 reads offset
    ''' 20 and n = 7 reads offset 44. A frame too short for the field yields an empty string.
    ''' </summary>
    Public Function HoleWertHexAsString(ByVal n As Integer) As String
        Dim startPos As Integer
        Dim Wert As String ' maximal 4 zeichen

        ' für Gates 3 wurde die Is Roman als Wert 0
        ' gezählt. deshalb hier eins weniger
        startPos = (n - 1) * 4 + 20

        Try
            Wert = Data.Substring(startPos, 4)
        Catch ex As Exception
            Wert = ""
        End Try

        Return Wert
    End Function
    ''' <summary>
    ''' Returns Wertlaenge characters from Startpos, or an empty string if the range falls outside
    ''' Data. Callers Trim the result before converting, so space-padded numbers such as "  123"
    ''' still parse.
    ''' </summary>
    Public Function HoleWertDezAsString(ByVal Startpos As Integer, ByVal Wertlaenge As Integer) As String
        Dim Wert As String ' maximal 4 zeichen


        Try
            Wert = Data.Substring(Startpos, Wertlaenge)
        Catch ex As Exception
            Wert = ""
        End Try

        Return Wert
    End Function


    ''' <summary>
    ''' Maps channels to four-character hex fields. Channel 0 reads field 7. Channels 1 to 6 read
    ''' fields 1 to 6. Channels 7 to 11 read fields 8 to 12. From 12 upward, channel n reads field
    ''' n. Only the raw values and validity are set here; the display values are rebuilt by the
    ''' Berechne methods during the next DatenDarstellen.
    ''' </summary>
    Private Sub DatenAuswertenHex()
        Dim n As Integer

        ' wir holen die hex Daten raus und speichern sie im Kanaldatenfeld
        ' die Hex-Daten sind verfügbar aber noch in einem ASCII String
        ' der auch in sich lückenhaft ist.

        For n = StatusKanal To MaxKanal
            Try
                If n = 0 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(7)
                End If

                If n = 1 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(1)
                End If

                If n = 2 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(2)
                End If

                If n = 3 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(3)
                End If

                If n = 4 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(4)
                End If

                If n = 5 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(5)
                End If

                If n = 6 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(6)
                End If

                If n = 7 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(8)
                End If

                If n = 8 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(9)
                End If

                If n = 9 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(10)
                End If

                If n = 10 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(11)
                End If

                If n = 11 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(12)
                End If

                If n > 11 Then
                    Kanaldaten(n).Hextext = HoleWertHexAsString(n)
                End If

                ' FXXX wird leider auch als Hex behandelt und auf OK geprüft
                ' FFFF ist bekannt dass es sonst nicht geht :-)
                Kanaldaten(n).Numerisch = Convert.ToInt32(Kanaldaten(n).Hextext, 16)
                ' Display values are zeroed so that no stale display text survives; the Berechne
                ' methods fill them during the next DatenDarstellen.
                Kanaldaten(n).Anzeige = "0"
                Kanaldaten(n).AnzeigeNumerisch = 0
                Kanaldaten(n).Gueltig = True

            Catch ex As Exception
                ' Any exception invalidates only this channel; the loop continues with the next
                ' one. Typical causes are an empty field from a short frame or a non-hex
                ' character.
                SetzeKanalUngueltig(n)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Resets both the raw and the display values and also the running-mean state. A channel's mean
    ''' therefore starts over after any failure or reset.
    ''' </summary>
    Private Sub SetzeKanalUngueltig(ByVal n As Integer)
        Kanaldaten(n).Hextext = "0000"
        Kanaldaten(n).Numerisch = 0
        Kanaldaten(n).Anzeige = "0"
        Kanaldaten(n).AnzeigeNumerisch = 0
        Kanaldaten(n).MittelCounter = 0
        Kanaldaten(n).MittelWertSumme = 0
        Kanaldaten(n).MittelWert = 0
        Kanaldaten(n).Gueltig = False
    End Sub

    ''' <summary>
    ''' Reads space-padded five-character decimal fields from fixed offsets in the decoded frame.
    ''' Each channel has its own Try, so one bad field invalidates only that channel. Channels 11 to
    ''' 31 are not read here and keep whatever they held; DatenDarstellen computes the derived ones
    ''' among them from the read channels.
    ''' </summary>
    Private Sub DatenAuswertenASCII()
        Dim n As Integer

        For n = StatusKanal To MaxKanal

            ' Fehler sind relativ häufig, deshalb muss der Try-Catch
            ' fast für jede Zeile eingefügt werden, wenn man den Rest
            ' der Routine ausführen will
            ' Der try-catch umfasst immer die Kompletten Daten,
            ' beim ersten Fehler wird die Routine erstmal abgebrochen

            If n = 0 Then
                Try
                    ' In ASCII mode channel 0 always gets a constant zero and is marked invalid.
                    Kanaldaten(0).Hextext = "0"
                    Kanaldaten(0).Numerisch = Convert.ToInt32(Kanaldaten(0).Hextext, 10)
                    Kanaldaten(0).Anzeige = "0"
                    Kanaldaten(0).AnzeigeNumerisch = 0
                    Kanaldaten(0).Gueltig = False
                Catch ex As Exception
                    SetzeKanalUngueltig(0)
                End Try
            End If


            If n = 1 Then
                Try
                    ' Offset 29 lies past the 20-character timestamp prefix, so this field starts
                    ' at decoded character 9, counted from zero.
                    Kanaldaten(1).Hextext = Trim(HoleWertDezAsString(29, 5))
                    Kanaldaten(1).Numerisch = Convert.ToInt32(Kanaldaten(1).Hextext, 10)
                    Kanaldaten(1).Anzeige = "0"
                    Kanaldaten(1).AnzeigeNumerisch = 0
                    Kanaldaten(1).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(1)
                End Try
            End If

            If n = 2 Then
                Try

                    Kanaldaten(2).Hextext = Trim(HoleWertDezAsString(34, 5))
                    Kanaldaten(2).Numerisch = Convert.ToInt32(Kanaldaten(2).Hextext, 10)
                    Kanaldaten(2).Anzeige = "0"
                    Kanaldaten(2).AnzeigeNumerisch = 0
                    Kanaldaten(2).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(2)
                End Try
            End If

            If n = 3 Then
                Try

                    Kanaldaten(3).Hextext = Trim(HoleWertDezAsString(49, 5))
                    Kanaldaten(3).Numerisch = Convert.ToInt32(Kanaldaten(3).Hextext, 10)
                    Kanaldaten(3).Anzeige = "0"
                    Kanaldaten(3).AnzeigeNumerisch = 0
                    Kanaldaten(3).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(3)
                End Try
            End If


            If n = 4 Then
                ' Derived from channel 1 as 100 * (1 + x/10 / (21 - x/10)). For x = 105: 10.5 /
                ' 10.5 = 1, so the result is 200, which BerechneKanal4 shows as 2.00. The value
                ' 210 is excluded because x/10 would equal 21 and the divisor would be zero.
                If Kanaldaten(1).Gueltig And Kanaldaten(1).Numerisch <> 210 Then
                    Kanaldaten(4).Numerisch = 100 * (1 + Kanaldaten(1).Numerisch / 10 / (21 - Kanaldaten(1).Numerisch / 10))
                    Kanaldaten(4).Anzeige = "0"
                    Kanaldaten(4).AnzeigeNumerisch = 0
                    Kanaldaten(4).Gueltig = True
                Else
                    SetzeKanalUngueltig(4)
                End If
            End If

            If n = 5 Then
                Try

                    ' Offsets do not follow channel order. Channel 5 reads 104, channel 6 reads
                    ' 99, channel 8 reads 39, channel 9 reads 94 and channel 10 reads 44.
                    Kanaldaten(5).Hextext = Trim(HoleWertDezAsString(104, 5))
                    Kanaldaten(5).Numerisch = Convert.ToInt32(Kanaldaten(5).Hextext, 10)
                    Kanaldaten(5).Anzeige = "0"
                    Kanaldaten(5).AnzeigeNumerisch = 0
                    Kanaldaten(5).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(5)
                End Try
            End If

            If n = 6 Then
                Try

                    Kanaldaten(6).Hextext = Trim(HoleWertDezAsString(99, 5))
                    Kanaldaten(6).Numerisch = Convert.ToInt32(Kanaldaten(6).Hextext, 10)
                    Kanaldaten(6).Anzeige = "0"
                    Kanaldaten(6).AnzeigeNumerisch = 0
                    Kanaldaten(6).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(6)
                End Try
            End If

            If n = 7 Then
                Try

                    Kanaldaten(7).Hextext = Trim(HoleWertDezAsString(54, 5))
                    ' Appending "0" multiplies by ten, so "23" becomes 230. BerechneKanal7 divides
                    ' by ten again, giving the same scale as the hex path.
                    Kanaldaten(7).Hextext = Kanaldaten(7).Hextext + "0"
                    Kanaldaten(7).Numerisch = Convert.ToInt32(Kanaldaten(7).Hextext, 10)
                    Kanaldaten(7).Anzeige = "0"
                    Kanaldaten(7).AnzeigeNumerisch = 0
                    Kanaldaten(7).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(n)
                End Try
            End If

            If n = 8 Then
                Try

                    Kanaldaten(8).Hextext = Trim(HoleWertDezAsString(39, 5))
                    Kanaldaten(8).Numerisch = Convert.ToInt32(Kanaldaten(8).Hextext, 10)
                    Kanaldaten(8).Anzeige = "0"
                    Kanaldaten(8).AnzeigeNumerisch = 0
                    Kanaldaten(8).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(n)
                End Try
            End If

            If n = 9 Then
                Try

                    Kanaldaten(9).Hextext = Trim(HoleWertDezAsString(94, 5))
                    Kanaldaten(9).Numerisch = Convert.ToInt32(Kanaldaten(9).Hextext, 10)
                    Kanaldaten(9).Anzeige = "0"
                    Kanaldaten(9).AnzeigeNumerisch = 0
                    Kanaldaten(9).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(9)
                End Try
            End If

            If n = 10 Then
                Try

                    Kanaldaten(10).Hextext = Trim(HoleWertDezAsString(44, 5))
                    Kanaldaten(10).Numerisch = Convert.ToInt32(Kanaldaten(10).Hextext, 10)
                    Kanaldaten(10).Anzeige = "0"
                    Kanaldaten(10).AnzeigeNumerisch = 0
                    Kanaldaten(10).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(10)
                End Try
            End If

            If n = 32 Then
                Try

                    ' Channels 32 to 38 read consecutive fields at offsets 59, 64, 69, 74, 79, 84
                    ' and 89.
                    Kanaldaten(32).Hextext = Trim(HoleWertDezAsString(59, 5))
                    Kanaldaten(32).Numerisch = Convert.ToInt32(Kanaldaten(32).Hextext, 10)
                    Kanaldaten(32).Anzeige = "0"
                    Kanaldaten(32).AnzeigeNumerisch = 0
                    Kanaldaten(32).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(32)
                End Try
            End If

            If n = 33 Then
                Try

                    Kanaldaten(33).Hextext = Trim(HoleWertDezAsString(64, 5))
                    Kanaldaten(33).Numerisch = Convert.ToInt32(Kanaldaten(33).Hextext, 10)
                    Kanaldaten(33).Anzeige = "0"
                    Kanaldaten(33).AnzeigeNumerisch = 0
                    Kanaldaten(33).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(33)
                End Try
            End If

            If n = 34 Then
                Try

                    Kanaldaten(34).Hextext = Trim(HoleWertDezAsString(69, 5))
                    Kanaldaten(34).Numerisch = Convert.ToInt32(Kanaldaten(34).Hextext, 10)
                    Kanaldaten(34).Anzeige = "0"
                    Kanaldaten(34).AnzeigeNumerisch = 0
                    Kanaldaten(34).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(34)
                End Try
            End If


            If n = 35 Then
                Try

                    Kanaldaten(35).Hextext = Trim(HoleWertDezAsString(74, 5))
                    Kanaldaten(35).Numerisch = Convert.ToInt32(Kanaldaten(35).Hextext, 10)
                    Kanaldaten(35).Anzeige = "0"
                    Kanaldaten(35).AnzeigeNumerisch = 0
                    Kanaldaten(35).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(35)
                End Try
            End If


            If n = 36 Then
                Try

                    Kanaldaten(36).Hextext = Trim(HoleWertDezAsString(79, 5))
                    Kanaldaten(36).Numerisch = Convert.ToInt32(Kanaldaten(36).Hextext, 10)
                    Kanaldaten(36).Anzeige = "0"
                    Kanaldaten(36).AnzeigeNumerisch = 0
                    Kanaldaten(36).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(36)
                End Try
            End If

            If n = 37 Then
                Try

                    Kanaldaten(37).Hextext = Trim(HoleWertDezAsString(84, 5))
                    Kanaldaten(37).Numerisch = Convert.ToInt32(Kanaldaten(37).Hextext, 10)
                    Kanaldaten(37).Anzeige = "0"
                    Kanaldaten(37).AnzeigeNumerisch = 0
                    Kanaldaten(37).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(37)
                End Try
            End If

            If n = 38 Then
                Try

                    Kanaldaten(38).Hextext = Trim(HoleWertDezAsString(89, 5))
                    Kanaldaten(38).Numerisch = Convert.ToInt32(Kanaldaten(38).Hextext, 10)
                    Kanaldaten(38).Anzeige = "0"
                    Kanaldaten(38).AnzeigeNumerisch = 0
                    Kanaldaten(38).Gueltig = True
                Catch ex As Exception
                    SetzeKanalUngueltig(38)
                End Try
            End If

        Next
    End Sub

    ''' <summary>
    ''' This left-pads with spaces up to Laenge; longer strings come back unchanged.
    ''' Auffuellen("7", 2) is " 7".
    ''' </summary>
    Private Function Auffuellen(ByVal s As String, ByVal Laenge As Integer) As String
        Do
            If s.Length < Laenge Then s = " " + s Else Exit Do
        Loop
        Return s
    End Function

    ''' <summary>
    ''' Uses F = C * 9/5 + 32 with Math.Round's default round-half-to-even. So 20 gives 68, and 37.5
    ''' gives 99.5, which rounds to 100. The Double result is narrowed to Integer on return.
    ''' </summary>
    Private Function CToF(ByVal nCelsius As Double) As Integer
        Return Math.Round(nCelsius * 9 / 5 + 32)
    End Function

    ''' <summary>
    ''' Each call adds the current display value as one sample and recomputes the mean. The counter
    ''' is raised first, so the division never uses zero. DatenDarstellen runs up to three times per
    ''' tick, so the sample count grows per display pass rather than per received frame. When
    ''' MeanValue is set, the mean replaces the display value.
    ''' </summary>
    Private Sub Mittelwertbildung(ByVal Kanalnummer As Integer)
        Kanaldaten(Kanalnummer).MittelCounter += 1
        Kanaldaten(Kanalnummer).MittelWertSumme += Kanaldaten(Kanalnummer).AnzeigeNumerisch
        Kanaldaten(Kanalnummer).MittelWert = Kanaldaten(Kanalnummer).MittelWertSumme / Kanaldaten(Kanalnummer).MittelCounter
        If MeanValue Then Kanaldaten(Kanalnummer).AnzeigeNumerisch = Kanaldaten(Kanalnummer).MittelWert
        If MeanValue Then Kanaldaten(Kanalnummer).Anzeige = Format(Kanaldaten(Kanalnummer).MittelWert, "0.0")

    End Sub
    ''' <summary>
    ''' Row 0 is computed before row 7 in DatenDarstellen. Its numeric display therefore takes
    ''' channel 7's raw value, while its text comes from channel 7's display value of the previous
    ''' pass.
    ''' </summary>
    Private Sub BerechneKanal0()
        ' für kanal 0 reicht Kanal 7
        Kanaldaten(0).AnzeigeNumerisch = Kanaldaten(7).Numerisch
        Kanaldaten(0).Anzeige = Kanaldaten(7).AnzeigeNumerisch.ToString

        ' Bezeichner übertragen
        Kanaldaten(0).Bezeichnung = "Status"
        Kanaldaten(0).Einheit = ""

    End Sub

    Private Sub BerechneKanal1()
        ' The raw value is in tenths, so 105 shows as 10.5. Channels 14 to 31 compare this display
        ' value with 21.0 and use it in their reference factor. With MeanValue set, it is the
        ' averaged value that they receive.
        Kanaldaten(1).AnzeigeNumerisch = Kanaldaten(1).Numerisch / 10
        Kanaldaten(1).Anzeige = Format(Kanaldaten(1).AnzeigeNumerisch, "0.0")


        ' Called here and again for row 1 by DatenDarstellen, so channel 1 adds two samples to its
        ' mean per pass.
        Mittelwertbildung(1)

    End Sub

    Private Sub BerechneKanal2()
        Kanaldaten(2).AnzeigeNumerisch = Kanaldaten(2).Numerisch
        Kanaldaten(2).Anzeige = Format(Kanaldaten(2).AnzeigeNumerisch, "0")

    End Sub

    Private Sub BerechneKanal3()
        If Kanaldaten(3).Gueltig = False Then Kanaldaten(3).Numerisch = 0
        Kanaldaten(3).AnzeigeNumerisch = Kanaldaten(3).Numerisch

        If CelsiusToFahrenheit And Kanaldaten(3).Gueltig Then
            ' Only the display value is converted. Numerisch keeps the received Celsius value,
            ' so a pass without a new frame does not convert its own result again.
            Kanaldaten(3).AnzeigeNumerisch = CToF(Kanaldaten(3).Numerisch)
        End If
        Kanaldaten(3).Anzeige = Format(Kanaldaten(3).AnzeigeNumerisch, "0")
    End Sub

    Private Sub BerechneKanal4()
        ' The raw value is in hundredths: 200 shows as 2.00.
        Kanaldaten(4).AnzeigeNumerisch = Kanaldaten(4).Numerisch / 100
        Kanaldaten(4).Anzeige = Format(Kanaldaten(4).AnzeigeNumerisch, "0.00")
    End Sub

    Private Sub BerechneKanal5()
        Kanaldaten(5).AnzeigeNumerisch = Kanaldaten(5).Numerisch / 10
        Kanaldaten(5).Anzeige = Format(Kanaldaten(5).AnzeigeNumerisch, "0.0")

    End Sub

    Private Sub BerechneKanal6()
        Kanaldaten(6).AnzeigeNumerisch = Kanaldaten(6).Numerisch / 10
        ' An empty format pattern gives the default text of the number.
        Kanaldaten(6).Anzeige = Format(Kanaldaten(6).AnzeigeNumerisch, "")

    End Sub

    Private Sub BerechneKanal7()
        ' Adds 0.5, divides by ten, then rounds half to even. So 230 gives 23.05, which rounds to
        ' 23, and 235 gives 23.55, which rounds to 24.
        Kanaldaten(7).AnzeigeNumerisch = Math.Round((Kanaldaten(7).Numerisch + 0.5) / 10)


        ' weiter unten wird der numerische Wert bei einem Ausfall gelöscht - ist
        ' deshalb wichtig falls er auf 0 gesetzt wird!

        If CelsiusToFahrenheit Then
            ' The conversion is applied to the already rounded whole value: 23 gives 73.4, which
            ' rounds to 73.
            Kanaldaten(7).AnzeigeNumerisch = CToF(Kanaldaten(7).AnzeigeNumerisch)
        End If


        ' Numerisch is zeroed only after the display value was computed from it. An invalid
        ' channel therefore still shows the display value computed in this pass.
        If Kanaldaten(7).Gueltig = False Then Kanaldaten(7).Numerisch = 0
        Kanaldaten(7).Anzeige = Kanaldaten(7).AnzeigeNumerisch.ToString
    End Sub

    Private Sub BerechneKanal8()
        Kanaldaten(8).AnzeigeNumerisch = Kanaldaten(8).Numerisch
        Kanaldaten(8).Anzeige = Kanaldaten(8).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal9()
        Kanaldaten(9).AnzeigeNumerisch = Kanaldaten(9).Numerisch
        Kanaldaten(9).Anzeige = Kanaldaten(9).AnzeigeNumerisch.ToString
    End Sub

    Private Sub BerechneKanal10()
        ' NO2 wird als 5 Prozent von Kanal 8 berechnet

        If NO2Calculated Then
            ' The computed value overrides any received value, and the channel is marked valid
            ' whatever channel 8's state. For example, 130 gives 6.5, which Math.Round turns into
            ' 6 (half to even).
            Kanaldaten(10).Numerisch = Math.Round(Kanaldaten(8).Numerisch * 5 / 100)
            Kanaldaten(10).Gueltig = True
        End If


        Kanaldaten(10).AnzeigeNumerisch = Kanaldaten(10).Numerisch
        Kanaldaten(10).Anzeige = Kanaldaten(10).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal11()

        Kanaldaten(11).AnzeigeNumerisch = Kanaldaten(11).Numerisch
        Kanaldaten(11).Anzeige = Kanaldaten(11).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal12()

        ' Computed as 1000 minus channel 5's raw value, shown in tenths: 250 gives 750, shown as
        ' 75.0. A negative result is clamped to 0 but still counts as valid.
        If Kanaldaten(5).Gueltig Then
            Kanaldaten(12).Numerisch = 1000 - Kanaldaten(5).Numerisch
            Kanaldaten(12).Gueltig = True
        Else
            Kanaldaten(12).Numerisch = 0
            Kanaldaten(12).Gueltig = False
        End If

        If Kanaldaten(12).Numerisch < 0 Then
            Kanaldaten(12).Numerisch = 0
            Kanaldaten(12).Gueltig = True
        End If


        Kanaldaten(12).AnzeigeNumerisch = Kanaldaten(12).Numerisch / 10
        Kanaldaten(12).Anzeige = Format(Kanaldaten(12).AnzeigeNumerisch, "0.0")
    End Sub

    Private Sub BerechneKanal13()
        If Kanaldaten(2).Gueltig Then
            ' Scales channel 2 by COMGFaktor and rounds. The result is valid only when channel 2
            ' is valid.
            Kanaldaten(13).Numerisch = Math.Round(Kanaldaten(2).Numerisch * COMGFaktor)
            Kanaldaten(13).Gueltig = True
        Else
            Kanaldaten(13).Numerisch = 0
            Kanaldaten(13).Gueltig = False
        End If

        Kanaldaten(13).AnzeigeNumerisch = Kanaldaten(13).Numerisch
        Kanaldaten(13).Anzeige = Format(Kanaldaten(13).AnzeigeNumerisch, "0")

    End Sub
    ''' <summary>
    ''' Scales channel 2 by COMGFaktor and by (21 - O2Reference) / (21 - channel 1 display). With
    ''' O2Reference 3 and channel 1 at 10.5 the factor is 18/10.5, about 1.714. Channel 2 at 100
    ''' with factor 1 then gives CInt(171.4) = 171. The 21.0 test keeps the divisor from being zero.
    ''' </summary>
    Private Sub BerechneKanal14()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(2).Gueltig = False Then
            Kanaldaten(14).Numerisch = 0
            Kanaldaten(14).Gueltig = False
        Else
            Kanaldaten(14).Numerisch = CInt(Kanaldaten(2).Numerisch * COMGFaktor * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(14).Gueltig = True
        End If

        Kanaldaten(14).AnzeigeNumerisch = Kanaldaten(14).Numerisch
        Kanaldaten(14).Anzeige = Format(Kanaldaten(14).AnzeigeNumerisch, "0")


    End Sub

    ''' <summary>
    ''' Same reference factor as channel 14, applied to channel 2 without COMGFaktor.
    ''' </summary>
    Private Sub BerechneKanal15()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(2).Gueltig = False Then
            Kanaldaten(15).Numerisch = 0
            Kanaldaten(15).Gueltig = False
        Else

            Kanaldaten(15).Numerisch = CInt(Kanaldaten(2).Numerisch * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(15).Gueltig = True
        End If

        Kanaldaten(15).AnzeigeNumerisch = Kanaldaten(15).Numerisch
        Kanaldaten(15).Anzeige = Format(Kanaldaten(15).AnzeigeNumerisch, "0")


    End Sub

    ''' <summary>
    ''' Channel 8 scaled by NOMGFaktor and rounded. The result is valid only while channel 8 is
    ''' valid.
    ''' </summary>
    Private Sub BerechneKanal16()
        If Kanaldaten(8).Gueltig = True Then
            Kanaldaten(16).Numerisch = Math.Round(Kanaldaten(8).Numerisch * NOMGFaktor)
            Kanaldaten(16).Gueltig = True
        Else
            Kanaldaten(16).Numerisch = 0
            Kanaldaten(16).Gueltig = False
        End If

        Kanaldaten(16).AnzeigeNumerisch = Kanaldaten(16).Numerisch
        Kanaldaten(16).Anzeige = Kanaldaten(16).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Channel 8 scaled by NOMGFaktor and by the same reference factor as channel 14.
    ''' </summary>
    Private Sub BerechneKanal17()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(8).Gueltig = False Then
            Kanaldaten(17).Numerisch = 0
            Kanaldaten(17).Gueltig = False
        Else
            Kanaldaten(17).Numerisch = Math.Round(Kanaldaten(8).Numerisch * NOMGFaktor * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(17).Gueltig = True
        End If

        Kanaldaten(17).AnzeigeNumerisch = Kanaldaten(17).Numerisch
        Kanaldaten(17).Anzeige = Kanaldaten(17).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Channel 8 scaled by the reference factor alone.
    ''' </summary>
    Private Sub BerechneKanal18()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(8).Gueltig = False Then
            Kanaldaten(18).Numerisch = 0
            Kanaldaten(18).Gueltig = False
        Else
            Kanaldaten(18).Numerisch = Math.Round(Kanaldaten(8).Numerisch * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(18).Gueltig = True
        End If

        Kanaldaten(18).AnzeigeNumerisch = Kanaldaten(18).Numerisch
        Kanaldaten(18).Anzeige = Kanaldaten(18).AnzeigeNumerisch.ToString


    End Sub

    ''' <summary>
    ''' CInt rounds half to even, like Math.Round elsewhere, so the result matches the rounded
    ''' channels.
    ''' </summary>
    Private Sub BerechneKanal19()
        If Kanaldaten(10).Gueltig = True Then
            Kanaldaten(19).Numerisch = CInt(Kanaldaten(10).Numerisch * NO2MGFaktor)
            Kanaldaten(19).Gueltig = True
        Else
            Kanaldaten(19).Numerisch = 0
            Kanaldaten(19).Gueltig = False
        End If

        Kanaldaten(19).AnzeigeNumerisch = Kanaldaten(19).Numerisch
        Kanaldaten(19).Anzeige = Kanaldaten(19).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal20()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(10).Gueltig = False Then
            Kanaldaten(20).Numerisch = 0
            Kanaldaten(20).Gueltig = False
        Else
            Kanaldaten(20).Numerisch = Math.Round(Kanaldaten(10).Numerisch * NO2MGFaktor * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(20).Gueltig = True
        End If

        Kanaldaten(20).AnzeigeNumerisch = Kanaldaten(20).Numerisch
        Kanaldaten(20).Anzeige = Kanaldaten(20).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal21()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(10).Gueltig = False Then
            Kanaldaten(21).Numerisch = 0
            Kanaldaten(21).Gueltig = False
        Else
            Kanaldaten(21).Numerisch = Math.Round(Kanaldaten(10).Numerisch * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(21).Gueltig = True
        End If

        Kanaldaten(21).AnzeigeNumerisch = Kanaldaten(21).Numerisch
        Kanaldaten(21).Anzeige = Kanaldaten(21).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Valid if either source is valid. An invalid source still adds its Numerisch, which both the
    ''' timeout and SetzeKanalUngueltig set to 0.
    ''' </summary>
    Private Sub BerechneKanal22()
        If Kanaldaten(8).Gueltig = True Or Kanaldaten(10).Gueltig = True Then
            Kanaldaten(22).Numerisch = Kanaldaten(8).Numerisch + Kanaldaten(10).Numerisch
            Kanaldaten(22).Gueltig = True
        Else
            Kanaldaten(22).Numerisch = 0
            Kanaldaten(22).Gueltig = False
        End If

        Kanaldaten(22).AnzeigeNumerisch = Kanaldaten(22).Numerisch
        Kanaldaten(22).Anzeige = Kanaldaten(22).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Same either-or validity rule as channel 22, with the sum scaled by NOXMGFaktor.
    ''' </summary>
    Private Sub BerechneKanal23()
        If Kanaldaten(8).Gueltig = True Or Kanaldaten(10).Gueltig = True Then
            Kanaldaten(23).Numerisch = Math.Round((Kanaldaten(8).Numerisch + Kanaldaten(10).Numerisch) * NOXMGFaktor)
            Kanaldaten(23).Gueltig = True
        Else
            Kanaldaten(23).Numerisch = 0
            Kanaldaten(23).Gueltig = False
        End If

        Kanaldaten(23).AnzeigeNumerisch = Kanaldaten(23).Numerisch
        Kanaldaten(23).Anzeige = Kanaldaten(23).AnzeigeNumerisch.ToString

    End Sub
    ''' <summary>
    ''' Gated on channel 23's validity, which itself follows the either-or rule, and scaled by the
    ''' reference factor.
    ''' </summary>
    Private Sub BerechneKanal24()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(23).Gueltig = False Then
            Kanaldaten(24).Numerisch = 0
            Kanaldaten(24).Gueltig = False
        Else
            Kanaldaten(24).Numerisch = Math.Round((Kanaldaten(8).Numerisch + Kanaldaten(10).Numerisch) * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(24).Gueltig = True
        End If

        Kanaldaten(24).AnzeigeNumerisch = Kanaldaten(24).Numerisch
        Kanaldaten(24).Anzeige = Kanaldaten(24).AnzeigeNumerisch.ToString


    End Sub

    Private Sub BerechneKanal25()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(23).Gueltig = False Then
            Kanaldaten(25).Numerisch = 0
            Kanaldaten(25).Gueltig = False
        Else
            Kanaldaten(25).Numerisch = Math.Round((Kanaldaten(8).Numerisch + Kanaldaten(10).Numerisch) * NOXMGFaktor * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(25).Gueltig = True
        End If

        Kanaldaten(25).AnzeigeNumerisch = Kanaldaten(25).Numerisch
        Kanaldaten(25).Anzeige = Kanaldaten(25).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Channel 9 scaled by SO2MGFaktor. It is valid only while channel 9 is valid.
    ''' </summary>
    Private Sub BerechneKanal26()
        If Kanaldaten(9).Gueltig = False Then
            Kanaldaten(26).Numerisch = 0
            Kanaldaten(26).Gueltig = False
        Else
            Kanaldaten(26).Numerisch = Math.Round(Kanaldaten(9).Numerisch * SO2MGFaktor)
            Kanaldaten(26).Gueltig = True
        End If

        Kanaldaten(26).AnzeigeNumerisch = Kanaldaten(26).Numerisch
        Kanaldaten(26).Anzeige = Kanaldaten(26).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal27()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(9).Gueltig = False Then
            Kanaldaten(27).Numerisch = 0
            Kanaldaten(27).Gueltig = False
        Else
            Kanaldaten(27).Numerisch = Math.Round(Kanaldaten(9).Numerisch * SO2MGFaktor * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(27).Gueltig = True
        End If

        Kanaldaten(27).AnzeigeNumerisch = Kanaldaten(27).Numerisch
        Kanaldaten(27).Anzeige = Kanaldaten(27).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal28()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(9).Gueltig = False Then
            Kanaldaten(28).Numerisch = 0
            Kanaldaten(28).Gueltig = False
        Else
            Kanaldaten(28).Numerisch = Math.Round(Kanaldaten(9).Numerisch * ((21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch)))
            Kanaldaten(28).Gueltig = True
        End If

        Kanaldaten(28).AnzeigeNumerisch = Kanaldaten(28).Numerisch
        Kanaldaten(28).Anzeige = Kanaldaten(28).AnzeigeNumerisch.ToString

    End Sub

    ''' <summary>
    ''' Channel 11 scaled by CXHYMGFaktor. It is valid only while channel 11 is valid.
    ''' </summary>
    Private Sub BerechneKanal29()
        If Kanaldaten(11).Gueltig = False Then
            Kanaldaten(29).Numerisch = 0
            Kanaldaten(29).Gueltig = False
        Else
            Kanaldaten(29).Numerisch = Math.Round(Kanaldaten(11).Numerisch * CXHYMGFaktor)
            Kanaldaten(29).Gueltig = True
        End If

        Kanaldaten(29).AnzeigeNumerisch = Kanaldaten(29).Numerisch
        Kanaldaten(29).Anzeige = Kanaldaten(29).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal30()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(11).Gueltig = False Then
            Kanaldaten(30).Numerisch = 0
            Kanaldaten(30).Gueltig = False
        Else
            ' The factors are multiplied before the division. This gives the same value as the
            ' factor form used in the other channels, apart from floating-point rounding.
            Kanaldaten(30).Numerisch = Math.Round(Kanaldaten(11).Numerisch * CXHYMGFaktor * (21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch))
            Kanaldaten(30).Gueltig = True
        End If

        Kanaldaten(30).AnzeigeNumerisch = Kanaldaten(30).Numerisch
        Kanaldaten(30).Anzeige = Kanaldaten(30).AnzeigeNumerisch.ToString

    End Sub

    Private Sub BerechneKanal31()
        If (Kanaldaten(1).AnzeigeNumerisch = 21.0) Or Kanaldaten(11).Gueltig = False Then
            Kanaldaten(31).Numerisch = 0
            Kanaldaten(31).Gueltig = False
        Else
            Kanaldaten(31).Numerisch = Math.Round(Kanaldaten(11).Numerisch * (21.0 - O2Reference) / (21.0 - Kanaldaten(1).AnzeigeNumerisch))
            Kanaldaten(31).Gueltig = True

        End If
        Kanaldaten(31).AnzeigeNumerisch = Kanaldaten(31).Numerisch
        Kanaldaten(31).Anzeige = Kanaldaten(31).AnzeigeNumerisch.ToString
    End Sub

    ''' <summary>
    ''' Channels 32 to 38 pass their raw value through unchanged as the display value.
    ''' </summary>
    Private Sub BerechneKanal32()
        Kanaldaten(32).AnzeigeNumerisch = Kanaldaten(32).Numerisch
        Kanaldaten(32).Anzeige = Kanaldaten(32).AnzeigeNumerisch.ToString
    End Sub

    Private Sub BerechneKanal33()
        Kanaldaten(33).AnzeigeNumerisch = Kanaldaten(33).Numerisch
        Kanaldaten(33).Anzeige = Kanaldaten(33).AnzeigeNumerisch.ToString
    End Sub

    Private Sub BerechneKanal34()
        Kanaldaten(34).AnzeigeNumerisch = Kanaldaten(34).Numerisch
        Kanaldaten(34).Anzeige = Kanaldaten(34).AnzeigeNumerisch.ToString
    End Sub

    Private Sub BerechneKanal35()
        Kanaldaten(35).AnzeigeNumerisch = Kanaldaten(35).Numerisch
        Kanaldaten(35).Anzeige = Kanaldaten(35).AnzeigeNumerisch.ToString
    End Sub


    Private Sub BerechneKanal36()
        Kanaldaten(36).AnzeigeNumerisch = Kanaldaten(36).Numerisch
        Kanaldaten(36).Anzeige = Kanaldaten(36).AnzeigeNumerisch.ToString
    End Sub


    Private Sub BerechneKanal37()
        Kanaldaten(37).AnzeigeNumerisch = Kanaldaten(37).Numerisch
        Kanaldaten(37).Anzeige = Kanaldaten(37).AnzeigeNumerisch.ToString
    End Sub


    Private Sub BerechneKanal38()
        Kanaldaten(38).AnzeigeNumerisch = Kanaldaten(38).Numerisch
        Kanaldaten(38).Anzeige = Kanaldaten(38).AnzeigeNumerisch.ToString
    End Sub

    ''' <summary>
    ''' For each row in index order: apply the timeout, run that row's Berechne method, add a mean
    ''' sample, then write the grid row. After that, copy the selected channels into the
    ''' quick-display array. Derived rows read sources with lower indices, which were already
    ''' computed in this pass.
    ''' </summary>
    Private Sub DatenDarstellen()
        Dim i As Integer
        Dim DataRow() As String
        Dim zeile As Integer
        Dim Kanal As Integer

        ' fülle die DataGridView

        DataGridView1.RowHeadersVisible = False

        For zeile = 0 To MaxKanal

            ' Überprüfen ob Daten noch aktuell sind
            Dim ts As TimeSpan = Now.Subtract(LastValid)

            ' Once more than TimeDataValid seconds have passed since the last accepted frame, each
            ' row's raw data is zeroed and marked invalid. The Berechne method then works on zero.
            ' For example, with TimeDataValid 5, a pass six seconds after the last frame clears
            ' every row.
            If ts.TotalSeconds > TimeDataValid Then
                Kanaldaten(zeile).Hextext = "0000"
                Kanaldaten(zeile).Numerisch = 0
                Kanaldaten(zeile).Anzeige = "0"


                ' Timeout meldung sollte nur einmal kommen!
                If zeile = 1 And Kanaldaten(1).Gueltig = True Then StatusMeldung("Timeout : Receiving no data")
                ' The timeout message is raised only while channel 1 was still valid, and the line
                ' below clears that flag. So the message appears once per outage, until a new
                ' frame makes channel 1 valid again.
                Kanaldaten(zeile).Gueltig = False
            End If

            ' Each row calls its own Berechne method. Keeping rows in this order is what lets
            ' derived channels read freshly computed sources.
            If zeile = 0 Then BerechneKanal0()
            If zeile = 1 Then BerechneKanal1()
            If zeile = 2 Then BerechneKanal2()
            If zeile = 3 Then BerechneKanal3()
            If zeile = 4 Then BerechneKanal4()
            If zeile = 5 Then BerechneKanal5()
            If zeile = 6 Then BerechneKanal6()
            If zeile = 7 Then BerechneKanal7()
            If zeile = 8 Then BerechneKanal8()
            If zeile = 9 Then BerechneKanal9()
            If zeile = 10 Then BerechneKanal10()
            If zeile = 11 Then BerechneKanal11()
            If zeile = 12 Then BerechneKanal12()
            If zeile = 13 Then BerechneKanal13()

            If zeile = 14 Then BerechneKanal14()
            If zeile = 15 Then BerechneKanal15()
            If zeile = 16 Then BerechneKanal16()
            If zeile = 17 Then BerechneKanal17()
            If zeile = 18 Then BerechneKanal18()
            If zeile = 19 Then BerechneKanal19()
            If zeile = 20 Then BerechneKanal20()
            If zeile = 21 Then BerechneKanal21()
            If zeile = 22 Then BerechneKanal22()
            If zeile = 23 Then BerechneKanal23()
            If zeile = 24 Then BerechneKanal24()
            If zeile = 25 Then BerechneKanal25()
            If zeile = 26 Then BerechneKanal26()
            If zeile = 27 Then BerechneKanal27()
            If zeile = 28 Then BerechneKanal28()
            If zeile = 29 Then BerechneKanal29()
            If zeile = 30 Then BerechneKanal30()
            If zeile = 31 Then BerechneKanal31()
            If zeile = 32 Then BerechneKanal32()
            If zeile = 33 Then BerechneKanal33()
            If zeile = 34 Then BerechneKanal34()
            If zeile = 35 Then BerechneKanal35()
            If zeile = 36 Then BerechneKanal36()
            If zeile = 37 Then BerechneKanal37()
            If zeile = 38 Then BerechneKanal38()
            ' Every row adds a mean sample here, including row 1, whose Berechne method already
            ' added one.
            Mittelwertbildung(zeile)

            ' Format follows the current culture. Commas are turned into points so the grid always
            ' shows a decimal point.
            Kanaldaten(zeile).Anzeige = Kanaldaten(zeile).Anzeige.Replace(",", ".")


            ' The array has eight slots and the last is Nothing. Only the first seven are copied
            ' when an existing row is updated.
            DataRow = New String(7) {Auffuellen(zeile.ToString, 2), Auffuellen(Kanaldaten(zeile).Hextext, 4) + "h ", _
                          Auffuellen(Kanaldaten(zeile).Numerisch.ToString, 5) + "d ", _
                    Auffuellen(Kanaldaten(zeile).Anzeige, 6), _
                    Kanaldaten(zeile).Gueltig.ToString, _
                    Kanaldaten(zeile).Bezeichnung, _
                    Kanaldaten(zeile).Einheit + "    ", _
                    Nothing}

            ' On the first passes, rows are appended until the grid holds MaxKanal + 1 rows. From
            ' then on, the cells of row zeile are overwritten in place.
            If DataGridView1.Rows.Count < MaxKanal + 1 Then
                DataGridView1.Rows.Add(DataRow)
            Else
                For i = 0 To 6
                    DataGridView1.Rows.Item(zeile).Cells(i).Value = DataRow(i)
                Next i
            End If
        Next zeile


        ' jetzt werden die 8 Kanäle für die Schnellanzeige übertragen

        For zeile = 1 To MaxAnzeigeKanal
            ' Anzeigekanal maps each quick-display slot, counted from 1, to a channel index. The
            ' slot receives a copy of that channel's display fields.
            Kanal = Anzeigekanal(zeile)
            ' Die Werte werden erst einmal übertragen

            AnzeigeKanaldaten(zeile).Bezeichnung = Kanaldaten(Kanal).Bezeichnung
            AnzeigeKanaldaten(zeile).Einheit = Kanaldaten(Kanal).Einheit
            AnzeigeKanaldaten(zeile).Anzeige = Kanaldaten(Kanal).Anzeige
            AnzeigeKanaldaten(zeile).Gueltig = Kanaldaten(Kanal).Gueltig
            AnzeigeKanaldaten(zeile).AnzeigeNumerisch = Kanaldaten(Kanal).AnzeigeNumerisch
            AnzeigeKanaldaten(zeile).MaxWert = Kanaldaten(Kanal).MaxWert
            AnzeigeKanaldaten(zeile).Farbe = Kanaldaten(Kanal).Farbe


        Next zeile

    End Sub
    ''' <summary>
    ''' Appends a line with the current timestamp. RawDataFrm_Load clears this list.
    ''' </summary>
    Private Sub StatusMeldung(ByVal s As String)
        ListBox1.Items.Add(Format(Now, "dd MM yyyy HH:mm:ss ") + s)
    End Sub

    Private Sub RawDataFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        Label1.Text = ""
        ' Label2 marks every tenth column and Label3 every single column, so field offsets in the
        ' frame shown in Label1 can be counted off.
        Label2.Text = "0         1         2         3         4         5         6         7"
        Label2.Text = Label2.Text + "         8         9         0         1         2"
        Label3.Text = "01234567890123456789012345678901234567890123456789012345678901234567890"
        Label3.Text = Label3.Text + "12345678901234567890123456789012345678901234567890"

    End Sub


    ''' <summary>
    ''' Appends s as one line to the file named by Demodateiname, opening and closing the file on
    ''' every call. Timer1_Tick replays the same file line by line when DemoMode is on.
    ''' </summary>
    Private Sub SchreibeDemoDaten(ByVal s As String)
        Dim sw As IO.StreamWriter

        sw = New IO.StreamWriter(Demodateiname, True)
        sw.WriteLine(s)
        sw.Close()

        sw = Nothing

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


    End Sub
End Class
