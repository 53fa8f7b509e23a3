Imports Microsoft.Win32

''' <summary>
''' Setup, settings, channel menus, views and Quit, as the main window joins them.
''' </summary>
Public Class BedienungTests
    Inherits ProgrammTest

    Private ReadOnly Haupt As New MainFrm

    Public Sub New()
        ' Show raises Load, which brings in the stored settings and prepares the menus that the
        ' tests click.
        Haupt.Show()
    End Sub

    ''' <summary>
    ''' Arms Antwort to run inside the setup dialog's modal loop, then opens the dialog from the
    ''' menu. The click returns only after Antwort closes it with OK or Cancel, and the asserts show
    ''' that the default instance passed in is the dialog being shown.
    ''' </summary>
    Private Sub Setup(ByVal Antwort As Action(Of VerbindungsFrm))
        Beantworte(Sub() Antwort(Formulare.VerbindungsFrm))
        Haupt.VerbindungseinstellungenToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Setup_OkUebernimmtAbbrechenVerwirftVoreinstellungFuelltNeu()
        Setup(Sub(Dialog)
                  Dialog.DataGridView1.Rows(0).Cells(1).Value = "Oxygen"
                  Dialog.DataGridView1.Rows(0).Cells(2).Value = "Vol"
                  Dialog.DataGridView1.Rows(0).Cells(3).Value = "25"
                  ' A cell that the user clears holds DBNull in the grid of .NET Framework.
                  Dialog.DataGridView1.Rows(1).Cells(2).Value = DBNull.Value
                  ' The colour answer is preset and an OK is armed, so the click on column 4 of
                  ' row 0 opens the colour dialog modally and takes orange.
                  Dialog.ColorDialog1.Color = Color.Orange
                  Beantworte(Sub() Klicke("OK"))
                  Rufe(Dialog, "DataGridView1_CellClick", Dialog.DataGridView1, New DataGridViewCellEventArgs(4, 0))
                  ' With CheckBox4 checked, OK shows the raw data window, which is checked
                  ' afterwards.
                  Dialog.CheckBox4.Checked = True
                  Dialog.OK_Button.PerformClick()
              End Sub)
        ' Grid row 0 maps to channel 1, and OK takes its name, unit, maximum and colour.
        Assert.Equal({"Oxygen", "Vol", "25", Color.Orange.ToArgb().ToString()}, {Kanaldaten(1).Bezeichnung, Kanaldaten(1).Einheit, Kanaldaten(1).MaxWert.ToString(), Kanaldaten(1).Farbe.ToArgb().ToString()})
        ' The DBNull cell becomes an empty unit.
        Assert.Equal("", Kanaldaten(2).Einheit)
        Assert.True(Formulare.RawDataFrm.Visible)

        Setup(Sub(Dialog)
                  Dialog.DataGridView1.Rows(0).Cells(1).Value = "Sauerstoff"
                  Dialog.CheckBox4.Checked = False
                  Dialog.Cancel_Button.PerformClick()
              End Sub)
        ' Cancel keeps the earlier values, and unchecking CheckBox4 before Cancel does not hide
        ' the window.
        Assert.Equal("Oxygen", Kanaldaten(1).Bezeichnung)
        Assert.True(Formulare.RawDataFrm.Visible)

        Setup(Sub(Dialog)
                  ' Button1 refills the grid from the default file, and OK then takes O2, %, 21,
                  ' opaque red and 130 for the Eta channel.
                  Dialog.Button1.PerformClick()
                  Dialog.OK_Button.PerformClick()
              End Sub)
        Assert.Equal({"O2", "%", "21"}, {Kanaldaten(1).Bezeichnung, Kanaldaten(1).Einheit, Kanaldaten(1).MaxWert.ToString()})
        Assert.Equal(Color.FromArgb(&HFFFF0000).ToArgb(), Kanaldaten(1).Farbe.ToArgb())
        Assert.Equal(130, Kanaldaten(EtaKanal).MaxWert)
    End Sub

    <Fact>
    Public Sub Einstellungen_KommenBeimStartAusDerRegistry()
        Try
            ' Settings are written, scrambled in memory, and a new main window's Load must bring
            ' them back and build the channel menus from them.
            Kanaldaten(COKanal).Bezeichnung = "Kohlenmonoxid"
            Anzeigekanal(3) = NOXPPMKanal
            SchreibeIni()
            Kanaldaten(COKanal).Bezeichnung = "?"
            Anzeigekanal(3) = 3

            Dim Neu As New MainFrm
            Neu.Show()
            Assert.Equal("Kohlenmonoxid", Kanaldaten(COKanal).Bezeichnung)
            Dim Ch3 As ToolStripMenuItem = Neu.MenuStrip1.Items("Ch3")
            ' Channel k is menu item k - 1, whose text is the name and unit, and the stored
            ' display channel is ticked.
            Assert.Equal("Kohlenmonoxid ppm", Ch3.DropDownItems(COKanal - 1).Text)
            Assert.True(CType(Ch3.DropDownItems(NOXPPMKanal - 1), ToolStripMenuItem).Checked)
        Finally
            ' The key is deleted whatever the outcome, since every test's constructor reads
            ' settings through LeseIni.
            Registry.CurrentUser.DeleteSubKeyTree("Software\belrorel\DASNT3")
        End Try
    End Sub

    <Fact>
    Public Sub Beenden_SchliesstUndSpeichertEinstellungen()
        Try
            ' Quit must save: the values are reset in memory and must come back from LeseIni.
            TimeDataValid = 9
            Kanaldaten(NOKanal).Einheit = "vpm"
            Haupt.BeendenToolStripMenuItem.PerformClick()
            Assert.False(Haupt.Visible)

            TimeDataValid = 0
            Kanaldaten(NOKanal).Einheit = ""
            LeseIni()
            Assert.Equal(9, TimeDataValid)
            Assert.Equal("vpm", Kanaldaten(NOKanal).Einheit)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\belrorel\DASNT3")
        End Try
    End Sub

    <Fact>
    Public Sub Kanalmenue_WaehltDenKanalDesAnzeigeplatzes()
        Dim Ch3 As ToolStripMenuItem = Haupt.MenuStrip1.Items("Ch3")
        Ch3.DropDownItems(NO2Kanal - 1).PerformClick()
        ' Clicking the same item twice leaves it selected rather than toggling it off. The tick
        ' then copies channel NO2 into slot 3, and only one of the 38 items stays ticked.
        Ch3.DropDownItems(NO2Kanal - 1).PerformClick()
        Tick(New RawDataFrm)

        Assert.Equal(NO2Kanal, Anzeigekanal(3))
        Assert.Equal({NO2Kanal - 1}, Enumerable.Range(0, 38).Where(Function(i) CType(Ch3.DropDownItems(i), ToolStripMenuItem).Checked).ToArray())
        Assert.Equal("NO2", AnzeigeKanaldaten(3).Bezeichnung)
    End Sub

    <Fact>
    Public Sub Ansichtmenue_ZeigtEineAnsichtUndWechselnRotiert()
        ' The four views are the main window's child forms, taken in control order as views 1 to
        ' 4.
        Dim Ansichten = Haupt.Controls.OfType(Of Form)().ToList()
        Haupt.View3ToolStripMenuItem.PerformClick()
        Assert.Equal({False, False, True, False}, Ansichten.Select(Function(a) a.Visible).ToArray())
        Assert.True(Haupt.View3ToolStripMenuItem.Checked AndAlso Not Haupt.View1ToolStripMenuItem.Checked)

        AutoChangeView = True
        Dim Folge As New List(Of Integer)
        For i As Integer = 1 To 5
            Rufe(Haupt, "Timer1_Tick", Nothing, EventArgs.Empty)
            Folge.Add(Ansichten.FindIndex(Function(a) a.Visible) + 1)
        Next
        AutoChangeView = False
        ' The rotation runs 1, 2, 3, 4, 1 regardless of view 3 having been picked by hand before
        ' it.
        Assert.Equal({1, 2, 3, 4, 1}, Folge.ToArray())
    End Sub
End Class
