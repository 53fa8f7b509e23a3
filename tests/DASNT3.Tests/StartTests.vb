''' <summary>
''' Tests that show the main form and check its effects: startup builds the menu bar, the channel
''' menus and the child forms and writes the default file; the Help menu's first item opens an info
''' dialog, read and closed by the handler passed to Beantworte before the click; its second item
''' hands a PDF path to an xdg-open found on PATH.
''' </summary>
Public Class StartTests
    Inherits ProgrammTest

    <Fact>
    Public Sub Start_BautMenuesUndAnsichtenAufUndSchreibtDefaultdatei()
        ' Deleting the default file first means the final check passes only if showing the form
        ' writes it again.
        IO.File.Delete(Defaultdateiname)
        Dim Haupt As New MainFrm
        Haupt.Show()

        Dim Menues = Haupt.MenuStrip1.Items.Cast(Of ToolStripMenuItem)().ToList()
        Assert.Equal(New String() {"File", "View", "Ch1", "Ch2", "Ch3", "Ch4", "Ch5", "Ch6", "Ch7", "Ch8", "Help"}, Menues.Select(Function(m) m.Text).ToArray())
        ' Indices 2 to 9 are the eight channel menus Ch1 to Ch8, since File and View take 0 and 1.
        For Kanalmenue As Integer = 2 To 9
            Assert.Equal(38, Menues(Kanalmenue).DropDownItems.Count)
        Next
        Assert.Equal("O2 %", Menues(2).DropDownItems(0).Text)
        Assert.Equal(4, Haupt.Controls.OfType(Of Form)().Count())
        Assert.True(IO.File.ReadAllLines(Defaultdateiname).Contains(txtDefault38))
    End Sub

    <Fact>
    Public Sub HilfeInfo_ZeigtNameUndVersion()
        Dim Haupt As New MainFrm
        Haupt.Show()
        Dim Titel As String = "", Version As String = ""
        Beantworte(Sub()
                       Titel = Formulare.InfoFrm.Text
                       Version = Formulare.InfoFrm.Label2.Text
                       Formulare.InfoFrm.OK_Button.PerformClick()
                   End Sub)
        ' Help is the last menu bar item, so counting from the end finds it.
        Dim Hilfe As ToolStripMenuItem = Haupt.MenuStrip1.Items(Haupt.MenuStrip1.Items.Count - 1)
        Hilfe.DropDownItems(0).PerformClick()

        Assert.Equal("Info", Titel)
        Assert.Equal("Version 3.05", Version)
    End Sub

    <Fact>
    Public Sub HilfeAnzeigen_GibtPdfNebenDemProgrammAnDenOeffner()
        Dim Oeffner As String = IO.Path.Combine(Ordner, "xdg-open")
        Dim Protokoll As String = IO.Path.Combine(Ordner, "geoeffnet.txt")
        IO.File.Delete(Protokoll)
        ' The script writes its first argument to the log file, so the test can read which path
        ' was handed to xdg-open.
        IO.File.WriteAllText(Oeffner, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & Protokoll & "'" & vbLf)
        Shell("chmod +x " & Oeffner, AppWinStyle.Hide, True)
        ' Putting the test folder first on PATH makes this script be found before any other
        ' xdg-open.
        Environment.SetEnvironmentVariable("PATH", Ordner & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim Haupt As New MainFrm
        Haupt.Show()

        Dim Hilfe As ToolStripMenuItem = Haupt.MenuStrip1.Items(Haupt.MenuStrip1.Items.Count - 1)
        Hilfe.DropDownItems(1).PerformClick()
        ' Checks for the log up to 50 times, 100 ms apart (about 5 seconds), in case the opener
        ' finishes after the click returns.
        For i As Integer = 1 To 50
            If IO.File.Exists(Protokoll) Then Exit For
            Threading.Thread.Sleep(100)
        Next

        Assert.Equal(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "DASNT3ENG.PDF"), IO.File.ReadAllText(Protokoll).Trim())
    End Sub
End Class
