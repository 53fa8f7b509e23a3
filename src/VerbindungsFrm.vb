' Settings dialog that copies global options and per-channel data into its controls on Load and
' writes them back to the same globals only when OK is clicked. The grid holds one row per
' channel, with name, unit, maximum and colour read by column position. The button that restores
' defaults only refills the grid, so OK is still needed to keep those values. COMPort is the
' exception: it is overwritten whenever the port selection changes, including during Load, so
' Cancel does not undo it.
Imports System.Windows.Forms

Public Class VerbindungsFrm

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        NO2Calculated = CheckBox1.Checked
        CelsiusToFahrenheit = CheckBox2.Checked
        ReceiveASCIIMode = CheckBox3.Checked
        ShowDebugOutput = CheckBox4.Checked
        DemoMode = CheckBox5.Checked
        MeanValue = CheckBox9.Checked
        GrphSymbols = CheckBox6.Checked
        GrphLegend = CheckBox7.Checked
        GrphSmoothing = CheckBox8.Checked
        AutoChangeView = CheckBox10.Checked
        ' The items are the decimal strings added in Load.
        O2Reference = O2ReferenceComboBox.SelectedItem
        ' Grid row lfdnr - 1 holds channel lfdnr, so this relies on Load having added exactly 38
        ' rows in channel order. A cleared cell holds DBNull, which Convert.ToString makes "".
        For lfdnr As Integer = 1 To MaxKanal
            Kanaldaten(lfdnr).Bezeichnung = Convert.ToString(DataGridView1.Rows(lfdnr - 1).Cells(1).Value)
            Kanaldaten(lfdnr).Einheit = Convert.ToString(DataGridView1.Rows(lfdnr - 1).Cells(2).Value)
            ' Val reads only the leading numeric part, so "12abc" gives 12 and text with no
            ' leading number gives 0.
            Kanaldaten(lfdnr).MaxWert = Val(Convert.ToString(DataGridView1.Rows(lfdnr - 1).Cells(3).Value))
            ' The colour lives only in the cell style, set by Load, the colour dialog or the
            ' defaults button.
            Kanaldaten(lfdnr).Farbe = DataGridView1.Rows(lfdnr - 1).Cells(4).Style.BackColor
        Next
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the characters before the first space: "COM3 (USB)" gives "COM3", and text without a
    ''' space comes back whole. s must not be Nothing, because s.Length is read without a check.
    ''' </summary>
    Function GetCOMFromText(ByVal s As String) As String
        Dim i As Integer
        Dim h As String
        h = ""
        If s.Length > 0 Then
            For i = 0 To s.Length - 1
                If s(i) = " " Then
                    Exit For
                Else
                    h = h + s(i)
                End If
            Next
        End If
        Return h
    End Function

    Private Sub VerbindungsFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Col As System.Windows.Forms.DataGridViewButtonColumn
        Dim lfdNr As Integer

        Me.Text = txtVerbindungseinstellungen
        OK_Button.Text = txtOK
        Cancel_Button.Text = txtAbbrechen
        Label1.Text = txtCOMPort
        Label2.Text = txtO2Bezug
        Button1.Text = txtVoreinstellung
        CheckBox1.Text = txtNO2Calculation
        CheckBox1.Checked = NO2Calculated
        CheckBox2.Text = txtFahrenheit
        CheckBox2.Checked = CelsiusToFahrenheit
        CheckBox3.Text = txtASCIIMode
        CheckBox3.Checked = ReceiveASCIIMode
        CheckBox4.Text = txtShowDebugOutput
        CheckBox4.Checked = ShowDebugOutput
        CheckBox5.Text = txtDemoMode
        CheckBox5.Checked = DemoMode
        CheckBox6.Text = txtGrphSymbols
        CheckBox6.Checked = GrphSymbols
        CheckBox7.Text = txtGrphLegend
        CheckBox7.Checked = GrphLegend
        CheckBox8.Text = txtGrphSmoothing
        CheckBox8.Checked = GrphSmoothing
        CheckBox9.Text = txtMeanValue
        CheckBox9.Checked = MeanValue
        CheckBox10.Text = txtAnsichtWechseln
        CheckBox10.Checked = AutoChangeView

        O2ReferenceComboBox.Items.Clear()
        For lfdNr = 0 To MaxO2Reference
            O2ReferenceComboBox.Items.Add(lfdNr.ToString)
        Next
        For lfdNr = 0 To MaxO2Reference
            ' If no item equals O2Reference as text, the combo is left with no selection.
            If O2ReferenceComboBox.Items(lfdNr) = O2Reference.ToString Then
                O2ReferenceComboBox.SelectedIndex = lfdNr
                Exit For
            End If
        Next

        'search the serial ports
        SerialPortCombo.Items.Clear()
        Dim Port As String
        Dim Liste As ArrayList = New ArrayList
        Dim PortNamen As String() = HolePortNamen()
        SerialPortCombo.BeginUpdate()
        Dim s As String
        For Each Port In PortNamen
            Liste.Add(Port)
        Next
        ' ArrayList.Sort compares the names as strings, so "COM10" sorts before "COM2".
        Liste.Sort()

        For Each Port In Liste
            SerialPortCombo.Items.Add(Port)
        Next
        For lfdNr = 0 To SerialPortCombo.Items.Count - 1
            s = SerialPortCombo.Items(lfdNr)
            ' InStr matches substrings, and the first hit wins. With COMPort "COM1" and the list
            ' "COM10", "COM2", the entry "COM10" is chosen.
            If InStr(s, COMPort) > 0 Then
                ' Setting SelectedIndex raises SelectedValueChanged, which rewrites COMPort from
                ' the chosen item text.
                SerialPortCombo.SelectedIndex = lfdNr
                Exit For
            End If
        Next
        ' With no match, the first port is chosen, and this also overwrites COMPort through the
        ' change handler.
        If SerialPortCombo.SelectedIndex = -1 AndAlso SerialPortCombo.Items.Count > 0 Then
            SerialPortCombo.SelectedIndex = 0
        End If
        SerialPortCombo.EndUpdate()

        DataGridView1.RowHeadersVisible = False
        DataGridView1.Columns.Clear()
        ' Each column's name is its header text. CellClick finds the colour column by the name
        ' txtFarbe, while other code uses the index positions 0 to 4.
        DataGridView1.Columns.Add(txtNummer, txtNummer)
        DataGridView1.Columns.Add(txtBezeichnung, txtBezeichnung)
        DataGridView1.Columns.Add(txtEinheit, txtEinheit)
        DataGridView1.Columns.Add(txtMaximalwert, txtMaximalwert)
        Col = New System.Windows.Forms.DataGridViewButtonColumn
        Col.Name = txtFarbe
        DataGridView1.Columns.Add(Col)

        For lfdnr = 1 To MaxKanal
            ' Values go in column order. The colour cell gets no text and shows the colour only as
            ' its BackColor.
            DataGridView1.Rows.Add(lfdnr, Kanaldaten(lfdnr).Bezeichnung, Kanaldaten(lfdnr).Einheit, Kanaldaten(lfdnr).MaxWert)
            DataGridView1.Rows(lfdnr - 1).Cells(4).Style.BackColor = Kanaldaten(lfdnr).Farbe
        Next
    End Sub

    Private Sub SerialPortCombo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SerialPortCombo.SelectedValueChanged
        COMPort = GetCOMFromText(SerialPortCombo.SelectedItem)
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A negative RowIndex means the header was clicked, so header clicks are ignored.
        If e.RowIndex >= 0 AndAlso DataGridView1.Columns(e.ColumnIndex).Name = txtFarbe Then
            ' The current cell is drawn in selection colours, so it is cleared to let the chosen
            ' BackColor show.
            DataGridView1.CurrentCell = Nothing
            ' If the dialog is cancelled, the old colour stays.
            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = ColorDialog1.Color
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lfdNr As Integer
        For lfdNr = 1 To MaxKanal
            DataGridView1.Rows(lfdNr - 1).Cells(1).Value = LeseDefaultBezeichnung(lfdNr)
            DataGridView1.Rows(lfdNr - 1).Cells(2).Value = LeseDefaultEinheit(lfdNr)
            DataGridView1.Rows(lfdNr - 1).Cells(3).Value = LeseDefaultMaxWert(lfdNr)
            ' The "&h" prefix makes Val read the default colour text as hexadecimal, and FromArgb
            ' takes the top byte as alpha. For example, FF0000FF gives alpha FF and blue FF, which
            ' is opaque blue.
            DataGridView1.Rows(lfdNr - 1).Cells(4).Style.BackColor = Color.FromArgb(CInt(Val("&h" & LeseDefaultFarbe(lfdNr))))
        Next
    End Sub
End Class
