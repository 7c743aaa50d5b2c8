Imports VSChessEngine
Imports VSChessManiav2

''' <summary>
''' The main window, loaded as ModMain.Main starts it; these need a display (xvfb-run).
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' The test output directory doubles as the program folder. The settings file there outlives
    ''' each test, so tests that need default settings delete it first.
    ''' </summary>
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly ConfigFile As String = IO.Path.Combine(Folder, "config.xml")

    Public Sub New()
        TestSupport.MakeLogFolder()
    End Sub

    ''' <summary>
    ''' Settings as Main makes them, with a short silent wav for the three sounds.
    ''' </summary>
    Private Function StartBoard() As frmMain
        ' Three sounds point at this file so the window has something playable without the real
        ' sound files.
        Dim wav As String = IO.Path.Combine(Folder, "silence.wav")
        ' The file starts with the RIFF/WAVE header tag and the "fmt " chunk tag; the fields below
        ' complete a PCM format chunk.
        Dim header() As Byte = System.Text.Encoding.ASCII.GetBytes("RIFF----WAVEfmt ")
        ' Written once: an earlier board may still be playing it.
        If Not IO.File.Exists(wav) Then
            Using writer As New IO.BinaryWriter(IO.File.Create(wav))
                writer.Write(header)
                ' The fmt chunk is 16 bytes long: format 1 (PCM), 1 channel, 8000 samples per
                ' second and 8000 bytes per second.
                writer.Write(16) : writer.Write(CShort(1)) : writer.Write(CShort(1)) : writer.Write(8000) : writer.Write(8000)
                ' A block align of 1 with 8 bits per sample means one byte per sample, followed by
                ' the "data" chunk tag.
                writer.Write(CShort(1)) : writer.Write(CShort(8)) : writer.Write(System.Text.Encoding.ASCII.GetBytes("data"))
                ' There are 400 unsigned 8-bit samples of 128, the midpoint value, so the file is
                ' silent; at 8000 bytes per second it lasts 400 / 8000 = 0.05 seconds.
                writer.Write(400) : writer.Write(Enumerable.Repeat(CByte(128), 400).ToArray())
            End Using
        End If
        ' These module globals are set as Main would set them before the window reads them in its
        ' Load handler.
        ModMain.MyPath = Folder
        ModMain.frmMsg = New frmMessage
        ModMain.AppConfig = New RenraTo.clsXML With {.ConfigurationFile = ConfigFile, .ErrorModeSilent = True}
        ' The blank file is created only when it is missing, so settings saved by an earlier board
        ' in the same test are read back.
        If Not IO.File.Exists(ConfigFile) Then ModMain.AppConfig.CreateBlankConfigurationFile()
        For Each sound As String In {"MoveCommitted", "PawnPromotion", "PawnCut"}
            ModMain.AppConfig.SetValue("Sound", sound, wav)
        Next
        Dim board As New frmMain
        ' Reading Handle forces the window to be created, because the form is never shown.
        Assert.NotEqual(IntPtr.Zero, board.Handle)
        ' The Load handler is invoked directly through reflection, since showing the form would
        ' not be done here.
        CallPrivate(board, "frmMain_Load", Nothing, EventArgs.Empty)
        Return board
    End Function

    Private Shared Function EngineOf(ByVal board As frmMain) As clsGameEngine
        ' GetMember reads BoardEngine whether it is a property or a field.
        Return CType(GetMember(board, "BoardEngine"), clsGameEngine)
    End Function

    <Fact>
    Public Sub PawnOnTheLastRowBecomesACounselor()
        Dim board As frmMain = StartBoard()
        Dim engine As clsGameEngine = EngineOf(board)
        ' This empties the black back-row square at (7, 0) and recolours the pawn at (6, 0) white.
        ' Column 0 prints as file h and row 6 as rank 7, giving "h7-h8".
        engine.ReadBoard()(7, 0).CopyAs(New clsPiece)
        engine.ReadBoard()(6, 0).Color = enPieceColor.PCWhite

        ' White moves first, so the recoloured pawn can be moved at once.
        Assert.True(engine.MakeMove(New clsPosition(6, 0)) AndAlso engine.MakeMove(New clsPosition(7, 0)))

        Assert.True(engine.ReadBoard()(7, 0).IsEqualTo(enPieceColor.PCWhite, enPieceType.PTCounselor))
        ' The first list row's own text holds White's move.
        Assert.Equal("h7-h8", board.lstMove.Items(0).Text)
    End Sub

    <Fact>
    Public Sub OpacityIsKeptInTheSettingsFile()
        ' With the file deleted, the first board starts from the default opacity of 0.75.
        IO.File.Delete(ConfigFile)
        Dim first As frmMain = StartBoard()
        Assert.Equal(0.75, first.Opacity, 2)
        first.Opacity = 0.45
        ' SaveSettings writes the opacity into the file. The second StartBoard keeps that file
        ' because it exists, so it reads 0.45 back.
        CallPrivate(first, "SaveSettings")

        Assert.Equal(0.45, StartBoard().Opacity, 2)
    End Sub

    <Fact>
    Public Sub MovesCrossTheLanConnectionBothWays()
        Dim host As frmMain = StartBoard()
        Dim guest As frmMain = StartBoard()
        ' FreePort gives a port nothing listened on a moment ago.
        Dim server As New RenraTo.clsServer With {.Port = FreePort()}
        Dim accepted As New Threading.ManualResetEventSlim
        ' ClientAccepted fires off the test thread; the event lets the test block until the guest
        ' is connected.
        AddHandler server.ClientAccepted, Sub() accepted.Set()
        Assert.True(server.StartServer())

        ' The guest's address and port as the join dialog gives them.
        Dim join As New frmLANJoin
        join.ntxtIP1.Value = 127
        join.ntxtIP2.Value = 0
        join.ntxtIP3.Value = 0
        join.ntxtIP4.Value = 1
        join.ntxtPort.Value = server.Port
        ' btnAccept_Click turns the four address boxes and the port box into the IPAddr string and
        ' IPPort read below.
        CallPrivate(join, "btnAccept_Click", Nothing, EventArgs.Empty)
        Dim client As New RenraTo.clsClient With {.IPAddr = Net.IPAddress.Parse(join.IPAddr), .Port = join.IPPort}
        ' The guest is made a network client through its private fields instead of through the
        ' menus.
        SetMember(guest, "IsNetworkGame", True)
        SetMember(guest, "IsNetworkClient", True)
        SetMember(guest, "NClient", client)
        Assert.True(client.StartClient())
        Assert.True(accepted.Wait(5000))
        ' Handed over once the client is in: the window's own ClientAccepted would call the portal.
        SetMember(host, "IsNetworkGame", True)
        SetMember(host, "NServer", server)

        Dim hostEngine As clsGameEngine = EngineOf(host)
        Dim guestEngine As clsGameEngine = EngineOf(guest)
        ' The host plays White from (1, 4) to (3, 4), which the list shows as d2-d4.
        Assert.True(hostEngine.MakeMove(New clsPosition(1, 4)) AndAlso hostEngine.MakeMove(New clsPosition(3, 4)))
        ' WaitFor pumps window messages while polling until the move appears on the guest's board.
        Assert.True(WaitFor(Function() guestEngine.ReadBoard()(3, 4).IsEqualTo(enPieceColor.PCWhite, enPieceType.PTPawn)))
        Assert.True(guestEngine.ReadBoard()(1, 4).IsNull)
        ' The guest echoes the replayed move, which the host refuses; wait for it before moving.
        Assert.True(WaitFor(Function() server.GetInput() = "0|d2-d4"))

        ' The guest answers with Black from (6, 3) to (4, 3), which is e7-e5.
        Assert.True(guestEngine.MakeMove(New clsPosition(6, 3)) AndAlso guestEngine.MakeMove(New clsPosition(4, 3)))
        Assert.True(WaitFor(Function() hostEngine.ReadBoard()(4, 3).IsEqualTo(enPieceColor.PCBlack, enPieceType.PTPawn)))
        Assert.True(hostEngine.ReadBoard()(6, 3).IsNull)
        ' After Black's move on the host, it is White's turn again.
        Assert.Equal(enPieceColor.PCWhite, hostEngine.MoveOf)
        ' Black's move sits in the second column of the first list row.
        Assert.Equal("e7-e5", host.lstMove.Items(0).SubItems(1).Text)

        ' Both ends are closed so their ports and threads are not left behind.
        client.CloseConnection()
        server.CloseConnection()
    End Sub

    <Fact>
    Public Sub LanHostThatIsCancelledOrCannotListenLeavesALocalGame()
        Dim board As frmMain = StartBoard()
        ' The timer from AnswerDialogs stays active only inside the Using block; here the host
        ' dialog is cancelled.
        Using AnswerDialogs(Of frmLanHost)(Sub(dialog) dialog.btnCancel.PerformClick())
            CallPrivate(board, "mnuFile_LANHost_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.False(CBool(GetMember(board, "IsNetworkGame")))

        ' A port that the dialog can hold (up to 32000) and that is taken already.
        Dim busy As Net.Sockets.TcpListener
        ' Ports are tried from 31000 upward until one can be bound. The listener keeps holding
        ' that port, so the game's server cannot start on it.
        Dim busyPort As Integer = 30999
        Do
            busyPort += 1
            busy = New Net.Sockets.TcpListener(Net.IPAddress.Any, busyPort)
            Try
                busy.Start()
                Exit Do
            Catch ex As Net.Sockets.SocketException
            End Try
        Loop
        ' With a custom port set to the busy one, pressing Host makes the server fail to listen.
        Using AnswerDialogs(Of frmLanHost)(Sub(dialog)
                                               dialog.chkServerCustomPort.Checked = True
                                               dialog.txtPort.Value = busyPort
                                               dialog.btnHost.PerformClick()
                                           End Sub)
            CallPrivate(board, "mnuFile_LANHost_Click", Nothing, EventArgs.Empty)
        End Using
        ' The port is released only after the menu handler has returned.
        busy.Stop()
        Assert.False(CBool(GetMember(board, "IsNetworkGame")))
        Assert.True(board.mnuFile_LANHost.Enabled)

        ' A custom port box whose text the user cleared still gives its value.
        Dim host As New frmLanHost
        host.chkServerCustomPort.Checked = True
        ' The numeric box's inner TextBox is found by type and emptied directly, so its Value
        ' property is never touched.
        host.txtPort.Controls.OfType(Of Windows.Forms.TextBox)().Single().Text = ""
        CallPrivate(host, "btnHost_Click", Nothing, EventArgs.Empty)
        ' Port reads 1000 even though the box's text is empty.
        Assert.Equal(1000, host.Port)
    End Sub

    <Fact>
    Public Sub InternetHostWithNoPortSavedLeavesALocalGame()
        ' Deleting the file means no Port setting is stored.
        IO.File.Delete(ConfigFile)
        Dim board As frmMain = StartBoard()
        ' No host dialog answer is given; any other modal dialog, such as an InputBox, is accepted
        ' as it stands.
        Using AnswerDialogs(Of frmLanHost)(Nothing)
            CallPrivate(board, "mnuFile_Host_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.False(CBool(GetMember(board, "IsNetworkGame")))
        Assert.True(board.mnuFile_Host.Enabled)
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndKeepTheOtherSettingsWhenNoPortIsStored()
        IO.File.Delete(ConfigFile)
        Dim board As frmMain = StartBoard()
        Dim sound As String = ModMain.AppConfig.GetValue("Sound", "PawnCut")
        ' The sound path and a default name are recorded first, to show that saving options leaves
        ' keys it does not own unchanged.
        ModMain.AppConfig.SetValue("GamePlay", "DefaultName", "Anand")

        Using AnswerDialogs(Of frmOption)(Sub(dialog)
                                              dialog.ntxtPort.Value = 5000
                                              dialog.btnApply.PerformClick()
                                          End Sub)
            CallPrivate(board, "mnuOptions_Click", Nothing, EventArgs.Empty)
        End Using

        ' The port is stored and read back as the string "5000".
        Assert.Equal("5000", ModMain.AppConfig.GetValue("Settings", "Port"))
        Assert.Equal("Anand", ModMain.AppConfig.GetValue("GamePlay", "DefaultName"))
        Assert.Equal(sound, ModMain.AppConfig.GetValue("Sound", "PawnCut"))
    End Sub
End Class
