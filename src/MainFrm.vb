' Builds the main window of a serial-data display: it loads the settings, opens the serial port,
' hosts four view forms inside its client area and adds menus that pick which channel each display
' slot shows. Received bytes are turned into hex text in SerialPort1_DataReceived and appended to
' the shared RS232Buffer. Most state is shared and not held by the form: port settings,
' ActiveView, Anzeigekanal and Kanaldaten. A view switch always goes through HandleViews, whether
' it comes from a menu click or from the timer.
Imports System.IO.Ports

Public Class MainFrm

    Dim View1 As New View1Frm
    Dim View2 As New View2Frm
    Dim View3 As New View3Frm
    Dim View4 As New View4Frm
    ''' <summary>
    ''' Drives the automatic rotation in Timer1_Tick. It starts at 0, so the first tick shows view
    ''' 1.
    ''' </summary>
    Dim ViewCounter As Integer

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub VerbindungseinstellungenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerbindungseinstellungenToolStripMenuItem.Click
        Verbindungseinstellungen()
    End Sub
    ''' <summary>
    ''' Closes the port first because settings such as ReadBufferSize can only be changed while the
    ''' port is closed. In ASCII mode only the baud rate is set, so any buffer, timeout and
    ''' threshold values left from binary mode remain. If any exception is thrown, for example for
    ''' an unknown port name, the method returns and the port stays closed.
    ''' </summary>
    Private Sub COMPortOeffnen()
        Try
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If

            SerialPort1.PortName = COMPort

            If ReceiveASCIIMode = True Then
                SerialPort1.BaudRate = BaudrateASCII
            Else
                SerialPort1.BaudRate = BaudrateBinaer
                SerialPort1.ReadBufferSize = COMPortReadBufferSize
                SerialPort1.ReadTimeout = COMPortReadTimeOut
                SerialPort1.ReceivedBytesThreshold = COMPortReceivedBytesThreshold
            End If

            SerialPort1.Open()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Closes the port before the settings dialog opens, then reopens it with the values that may
    ''' have changed. It also re-applies the debug window visibility.
    ''' </summary>
    Private Sub Verbindungseinstellungen()
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        VerbindungsFrm.ShowDialog()
        COMPortOeffnen()
        DebugfensterStatus()
    End Sub

    Private Sub DebugfensterStatus()
        RawDataFrm.Visible = ShowDebugOutput
    End Sub

    Private Sub MainFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "DAS NT " & txtVersionsNummer
        ErzeugeDefaultDatei()

        DateiToolStripMenuItem.Text = txtDatei
        VerbindungseinstellungenToolStripMenuItem.Text = txtVerbindungseinstellungen
        BeendenToolStripMenuItem.Text = txtBeenden
        AnsichtToolStripMenuItem.Text = txtMenuView

        View1ToolStripMenuItem.Text = txtView1
        View2ToolStripMenuItem.Text = txtView2
        View3ToolStripMenuItem.Text = txtView3
        View4ToolStripMenuItem.Text = txtView4

        ' The channel menus built below read Kanaldaten and Anzeigekanal, so LeseIni and
        ' InitKanaldaten run before them.
        LeseIni()
        InitKanaldaten()
        COMPortOeffnen()

        RawDataFrm.Show()
        DebugfensterStatus()

        ' A Form can only be added to Controls once TopLevel is False. Each view then acts as a
        ' borderless child panel.
        View1.TopLevel = False
        View1.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(View1)
        View2.TopLevel = False
        View2.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(View2)
        View3.TopLevel = False
        View3.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(View3)
        View4.TopLevel = False
        View4.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(View4)
        HandleViews()

        Dim i As Integer
        'Create menus for 8 channels
        For i = 1 To MaxAnzeigeKanal
            CreateChannelMenu(i)
        Next


        'Add the Window Help menu.
        Dim menuHelp As New ToolStripMenuItem(txtMenuHilfe)
        Dim itemHelpInfo As New _
                    ToolStripMenuItem(txtMenuInfo, Nothing, _
                    AddressOf WindowInfoMenu_Click)
        Dim itemHelpShowHelp As New _
        ToolStripMenuItem(txtMenuHilfeAnzeigen, Nothing, _
        AddressOf WindowShowHelp_Click)
        menuHelp.DropDownItems.Add(itemHelpInfo)
        menuHelp.DropDownItems.Add(itemHelpShowHelp)
        MenuStrip1.Items.Add(menuHelp)


        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""

    End Sub
    ''' <summary>
    ''' Adds one top-level menu per display slot, with one entry per channel (1 to MaxKanal). The
    ''' menu's Tag holds the slot index and each entry's Tag holds the channel number. The entry
    ''' that matches the slot's current Anzeigekanal starts checked.
    ''' </summary>
    Private Sub CreateChannelMenu(ByVal ChannelIndex As Integer)
        ' Create the menu holding which channel to be displayed
        Dim TxtChnr As String = txtMenuChannel + ChannelIndex.ToString

        Dim menuChannels As New ToolStripMenuItem(TxtChnr)
        Dim MenuChannelItems As ToolStripMenuItem
        Dim ChannelNr As Integer

        For ChannelNr = 1 To MaxKanal
            MenuChannelItems = New ToolStripMenuItem(Kanaldaten(ChannelNr).Bezeichnung + " " + Kanaldaten(ChannelNr).Einheit, Nothing, AddressOf WindowNewMenu_Click)
            MenuChannelItems.Tag = ChannelNr
            MenuChannelItems.CheckOnClick = True
            If Anzeigekanal(ChannelIndex) = ChannelNr Then
                MenuChannelItems.Checked = True
            End If
            menuChannels.DropDownItems.Add(MenuChannelItems)
        Next

        menuChannels.Name = TxtChnr
        menuChannels.Tag = ChannelIndex
        MenuStrip1.Items.Add(menuChannels)
    End Sub
   
    ''' <summary>
    ''' Makes the channel entries of one slot behave like radio buttons. Setting Checked after
    ''' clearing all entries means a click on the entry that is already checked still leaves it
    ''' checked, even if CheckOnClick toggled it.
    ''' </summary>
    Private Sub WindowNewMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Uncheck all items.
        Dim menu As ToolStripDropDownMenu = sender.Owner
        Dim item As ToolStripMenuItem

        Dim i As Integer
        For i = 0 To menu.Items.Count - 1
            item = menu.Items(i)
            item.Checked = False
        Next

        'Check the selected item.
        sender.Checked = True

        ' OwnerItem is the slot menu, so its Tag gives the slot index. For example, picking
        ' channel 3 under the menu for slot 2 sets Anzeigekanal(2) = 3.
        Anzeigekanal(sender.OwnerItem.Tag) = sender.Tag


    End Sub

    ''' <summary>
    ''' Writes the settings before the port is closed.
    ''' </summary>
    Private Sub MainFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SchreibeIni()
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Raised on a serial-port worker thread, not the UI thread. It drains every byte pending at
    ''' that moment and appends each one as two hex digits. For example, bytes 0x0A and 0xFF add
    ''' "0AFF", because Hex(10) gives "A" and is padded to "0A". DRCounter counts how many times
    ''' this event has fired.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim Zeichen As Byte
        Dim BufferLen As Integer
        Dim i As Integer
        Dim Uebertrag As String
        Dim StrTeil As String

        BufferLen = SerialPort1.BytesToRead
        Uebertrag = ""
        For i = 1 To BufferLen
            Zeichen = SerialPort1.ReadByte
            StrTeil = Hex(Zeichen)
            If StrTeil.Length < 2 Then StrTeil = "0" + StrTeil
            Uebertrag = Uebertrag + StrTeil
        Next i
        RS232Buffer = RS232Buffer + Uebertrag
        DRCounter = DRCounter + 1
    End Sub

    Private Sub View1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View1ToolStripMenuItem.Click
        ActiveView = 1
        HandleViews()
    End Sub

    Private Sub View2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View2ToolStripMenuItem.Click
        ActiveView = 2
        HandleViews()
    End Sub

    Private Sub View3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View3ToolStripMenuItem.Click
        ActiveView = 3
        HandleViews()
    End Sub

    Private Sub View4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View4ToolStripMenuItem.Click
        ActiveView = 4
        HandleViews()
    End Sub
    ''' <summary>
    ''' Hides all views and unchecks all view menu items, then shows only the one matching
    ''' ActiveView. A value outside 1 to 4 leaves every view hidden. All four views are resized,
    ''' including the hidden ones.
    ''' </summary>
    Private Sub HandleViews()
        View1ToolStripMenuItem.Checked = False
        View2ToolStripMenuItem.Checked = False
        View3ToolStripMenuItem.Checked = False
        View4ToolStripMenuItem.Checked = False
        View1.Visible = False
        View2.Visible = False
        View3.Visible = False
        View4.Visible = False
        If ActiveView = 1 Then
            View1ToolStripMenuItem.Checked = True
            View1.Visible = True
        End If
        If ActiveView = 2 Then
            View2ToolStripMenuItem.Checked = True
            View2.Visible = True
        End If
        If ActiveView = 3 Then
            View3ToolStripMenuItem.Checked = True
            View3.Visible = True
        End If
        If ActiveView = 4 Then
            View4ToolStripMenuItem.Checked = True
            View4.Visible = True
        End If
        GroesseAnpassen(View1)
        GroesseAnpassen(View2)
        GroesseAnpassen(View3)
        GroesseAnpassen(View4)

    End Sub

    Private Sub MainFrm_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ClientSizeChanged
        GroesseAnpassen(View1)
        GroesseAnpassen(View2)
        GroesseAnpassen(View3)
        GroesseAnpassen(View4)
    End Sub

    ''' <summary>
    ''' Fills the space between the menu strip and the status strip. For example, a 800x600 client
    ''' area with a 24-pixel menu and a 22-pixel status strip gives a view of 800x554 placed at (0,
    ''' 24).
    ''' </summary>
    Private Sub GroesseAnpassen(ByRef aView As Form)
        Dim Groesse As Drawing.Size
        Dim Position As Drawing.Point

        Groesse.Width = Me.ClientSize.Width
        Groesse.Height = Me.ClientSize.Height - StatusStrip1.Height - MenuStrip1.Height

        aView.Size = Groesse
        Position.X = 0
        Position.Y = MenuStrip1.Height
        aView.Location = Position
    End Sub

    Private Sub WindowInfoMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InfoFrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Looks for the PDF help file next to the executable. The "open" verb asks the shell to open
    ''' it with whatever program is associated with that file type.
    ''' </summary>
    Private Sub WindowShowHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ProcHelp As New Process
        Dim HelpPath As String

        HelpPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), txtPDFHelpfile)
        ProcHelp.StartInfo.FileName = HelpPath
        ProcHelp.StartInfo.Verb = "open"
        ProcHelp.StartInfo.WindowStyle = ProcessWindowStyle.Normal

        ProcHelp.Start()


    End Sub

    ''' <summary>
    ''' Cycles through views 1, 2, 3, 4 and back to 1 on each tick. ViewCounter is separate from
    ''' ActiveView, so a manual view choice does not change where the rotation continues.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If AutoChangeView = False Then Exit Sub

        ViewCounter = ViewCounter + 1
        If ViewCounter > 4 Then
            ViewCounter = 1
        End If
        ActiveView = ViewCounter
        HandleViews()
        ToolStripStatusLabel2.Text = ViewCounter.ToString
    End Sub

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      
    End Sub
End Class
