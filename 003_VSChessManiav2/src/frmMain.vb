' Runs a two-player chess board on a form: clicks on PicMainBoard's 48-pixel grid become
' clsPosition values passed to clsGameEngine.MakeMove, and each paint redraws the board image,
' highlights and pieces read back through ReadBoard. Engine events come back as move notation in
' lstMove, captured pieces drawn from CutLog, and sounds. In a network game that notation goes out
' through a RenraTo server or client. Received text is marshalled to the UI thread, parsed into
' two positions and replayed as two MakeMove calls. IsNetworkGame, IsNetworkClient and
' RemoveMessageBox decide which side may click.
Imports VSChessEngine
Imports VSChessEngine.clsGameEngine
Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Variable Declaration "

    ''' <summary>
    ''' Windows hit-test message and the two answers WndProc swaps: reporting the client area as
    ''' caption lets a drag anywhere on the form move the window.
    ''' </summary>
    Const WM_NCHITTEST = &H84
    Const HTCLIENT = 1
    Const HTCAPTION = 2

    ''' <summary>
    ''' Declared WithEvents, so when NewGame assigns a new engine, the Handles clauses for
    ''' MoveCommited, PawnPromoted, PieceCut and GameEnd follow it without explicit wiring.
    ''' </summary>
    Dim WithEvents BoardEngine As clsGameEngine
    Dim Board_Bitmap As Bitmap
    ''' <summary>
    ''' The board cell under the mouse. Render compares its X with the row index and its Y with the
    ''' column index to place the grey hover square, and MouseUp passes it to MakeMove.
    ''' </summary>
    Dim mousepos As clsPosition
    Dim Log As RenraTo.clsLog
    ''' <summary>
    ''' Name of the piece image set that GetPieceBitMap picks from; the piece-style and theme menus
    ''' set it.
    ''' </summary>
    Private CurrentPieceGraphics As String = "Default"
    Dim WithEvents NServer As RenraTo.clsServer
    Dim WithEvents NClient As RenraTo.clsClient
    ''' <summary>
    ''' In a network game, IsNetworkClient true means this side joined and plays black, and false
    ''' means it hosts and plays white. Both flags are cleared when a network game is closed or
    ''' fails to start.
    ''' </summary>
    Dim IsNetworkGame As Boolean = False
    Dim IsNetworkClient As Boolean = False

#End Region

    ' Proc to make form moveable from Client area also
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base handler computes the real hit-test result first, and only an answer of client
        ' area is rewritten, so every other hit-test answer passes through unchanged.
        Select Case m.Msg
            Case WM_NCHITTEST
                MyBase.WndProc(m)

                If m.Result.ToInt32() = HTCLIENT Then

                    m.Result = CType(HTCAPTION, IntPtr)

                End If

            Case Else

                MyBase.WndProc(m)

        End Select
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadConfiguration()

        ' Log, mousepos and BoardEngine are all set here before the form first paints, because
        ' Render and GetPieceId use each of them.
        Log = New RenraTo.clsLog("TempMain", "1")
        Log.AddDateTimeStamp = True
        Log.DoLogging = False
        Log.Write("Start Game GUI")
        mousepos = New clsPosition
        BoardEngine = New clsGameEngine
        '' Since Form is Load we can set the player name and color here ..
        BoardEngine.StartNewGame()
        BoardEngine.DoLogging = False


        ' If the board image cannot be opened, settings are saved and the application ends, since
        ' every board paint draws this bitmap.
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_1.png")

        Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is ArgumentException
            ' A missing or unreadable image gives GDI+'s ArgumentException, not an IOException.
            MsgBox("File Read Error Please Check the Installation Guide for the Required Files" & ControlChars.NewLine & _
            ControlChars.NewLine & "Following Error has occur during the Game StartUp Process : " & ControlChars.NewLine & _
            ex.Message & ControlChars.NewLine & "--------------Closing Application-------------")
            SaveSettings()
            EndApplication()
        End Try

        Log.Write("Bitmap loaded")
    End Sub

    Private Sub PicMainBoard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicMainBoard.MouseUp

        ' Each square is 48 pixels. A click at (100, 200) gives column i = Int(2.08) = 2 and row j
        ' = Int(4.17) = 4. The clamps keep clicks on or beyond the board edge within 0 to 7.
        Dim i, j As Integer
        i = Int(e.X / 48)
        j = Int(e.Y / 48)
        If i > 7 Then
            i = 7
        End If
        If j > 7 Then
            j = 7
        End If
        If i < 0 Then
            i = 0
        End If
        If j < 0 Then
            j = 0
        End If


        ' Row j is passed first and column i second, the same order ReadBoard is called with in
        ' Render.
        mousepos = New clsPosition(j, i)

        ' A network client may only click while MoveOf is black. A host may only click while
        ' MoveOf is white and RemoveMessageBox is true, meaning no connection prompt is pending. A
        ' local game passes every click straight to MakeMove, and a False result only logs.
        If IsNetworkGame Then
            If IsNetworkClient Then
                If BoardEngine.MoveOf = enPieceColor.PCBlack Then
                    If BoardEngine.MakeMove(mousepos) Then
                        PicMainBoard.Refresh()
                        Log.Write("Move OK")
                    Else
                        Log.Write("Invalid move")
                    End If
                End If
            Else
                If RemoveMessageBox Then
                    If BoardEngine.MoveOf = enPieceColor.PCWhite Then
                        If BoardEngine.MakeMove(mousepos) Then
                            PicMainBoard.Refresh()
                            Log.Write("Move OK")
                        Else
                            Log.Write("Invalid move")
                        End If
                    End If
                End If
            End If
        Else

            If BoardEngine.MakeMove(mousepos) Then
                PicMainBoard.Refresh()
                Log.Write("Move OK")
            Else
                Log.Write("Invalid move")
            End If
        End If
    End Sub
    Private Sub PicMainBoard_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicMainBoard.MouseMove

        ' Static keeps the last hovered cell between calls, so the board repaints only when the
        ' pointer enters a new square rather than on every pixel of movement.
        Static i, j As Integer
        If Int(e.X / 48) = i And j = Int(e.Y / 48) Then
            Return
        End If
        i = Int(e.X / 48)
        j = Int(e.Y / 48)
        If i > 7 Then
            i = 7
        End If
        If j > 7 Then
            j = 7
        End If
        If i < 0 Then
            i = 0
        End If
        If j < 0 Then
            j = 0
        End If
        mousepos = New clsPosition(j, i)
        PicMainBoard.Refresh()

    End Sub

    ''' <summary>
    ''' Turns an index from GetPieceId into a bitmap from the current set's image list. Callers
    ''' dispose the returned bitmap after drawing it.
    ''' </summary>
    Private Function GetPieceBitMap(ByVal PieceId As Integer) As Bitmap

        Dim B As Bitmap
        ' Every call builds a new Bitmap. White is made transparent for the Default, Kingdom and
        ' Lucena sets only; the Maya and Daldatec images are drawn as stored. An unknown name
        ' falls back to the Default set.
        Select Case CurrentPieceGraphics
            Case "Default"
                B = New Bitmap(DefaultTheme.Images(PieceId))
                B.MakeTransparent(Color.White)
            Case "Maya"
                B = New Bitmap(MayaPiece.Images(PieceId))
            Case "Kingdom"
                B = New Bitmap(kingdom.Images(PieceId))
                B.MakeTransparent(Color.White)
            Case "Daldatec"
                B = New Bitmap(Daldatec.Images(PieceId))
            Case "Lucena"
                B = New Bitmap(Lucena.Images(PieceId))
                B.MakeTransparent(Color.White)
            Case Else
                B = New Bitmap(DefaultTheme.Images(PieceId))
                B.MakeTransparent(Color.White)
        End Select
        Return B

    End Function

    ''' <summary>
    ''' Maps a piece to its image-list index: black pieces take 0 to 5 and white 6 to 11, in the
    ''' order bishop, king, knight, pawn, counselor, rook, so a white knight gives 8. A type not
    ''' listed falls through, and the function returns Integer's default 0.
    ''' </summary>
    Private Function GetPieceId(ByVal Piece As clsPiece) As Integer

        Log.Write("GetPieceId Called")

        Select Case Piece.Type
            Case enPieceType.PTBishop
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 0
                Else
                    Return 6
                End If
            Case enPieceType.PTKing
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 1
                Else
                    Return 7
                End If
            Case enPieceType.PTKnight
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 2
                Else
                    Return 8
                End If
            Case enPieceType.PTPawn
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 3
                Else
                    Return 9
                End If

            Case enPieceType.PTCounselor
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 4
                Else
                    Return 10
                End If
            Case enPieceType.PTRook
                If Piece.Color = enPieceColor.PCBlack Then
                    Return 5
                Else
                    Return 11
                End If
        End Select

    End Function

    ''' <summary>
    ''' The board bitmap's top-left 386 by 386 pixels are drawn unscaled at the origin, then Render
    ''' draws highlights and pieces over it.
    ''' </summary>
    Private Sub RenderCompleteBoard(ByVal G As Graphics)

        Log.Write("RenderCompleteBoard Called")

        Dim rect As New Rectangle(0, 0, 386, 386)
        G.DrawImage(Board_Bitmap, rect, 0, 0, 386, 386, GraphicsUnit.Pixel)
        Render(G)

    End Sub
    ''' <summary>
    ''' Walks rows j and columns i, drawing each square at (48*i, 48*j), so column is horizontal and
    ''' row vertical. Per square the hover overlay, then the selection overlay, then the piece are
    ''' drawn in that order, so the piece stays on top. Overlay images are loaded from disk on every
    ''' paint and disposed right after drawing.
    ''' </summary>
    Private Sub Render(ByVal g As Graphics)

        Dim B As Bitmap
        Dim R As Rectangle

        For i As Integer = 0 To 7
            For j As Integer = 0 To 7
                Log.Write("Render() :: In the For with i:: " & i & " and j :: " & j)
                If mousepos.Y = i And mousepos.X = j Then
                    B = New Bitmap(MyPath & "/images/grey.bmp")
                    B.MakeTransparent(Color.White)
                    R = New Rectangle(48 * i, 48 * j, 48, 48)
                    g.DrawImage(B, R, 0, 0, 48, 48, GraphicsUnit.Pixel)
                    B.Dispose()
                    Log.Write("In the first if")
                End If
                ' Empty squares get nothing beyond the hover mark.
                If BoardEngine.ReadBoard(j, i).IsNull = False Then
                    Log.Write("Piece is not Null . Piece type is ::" & BoardEngine.ReadBoard(j, i).Type.ToString)
                    Log.Write("BoardEngine.SelectedPiece.Type is ::" & BoardEngine.SelectedPiece.Type.ToString)
                    Log.Write("BoardEngine.SelectedPiecePosition.X ::" & BoardEngine.SelectedPiecePosition.X)
                    Log.Write("BoardEngine.ReadBoard(j, i).Color ::" & BoardEngine.ReadBoard(j, i).Color.ToString)
                    Log.Write("BoardEngine.SelectedPiece.Color ::" & BoardEngine.SelectedPiece.Color.ToString)
                    Log.Write("J ::" & j & " i ::" & i)
                    ' A square counts as selected only if its piece matches SelectedPiece in type
                    ' and color and the square equals SelectedPiecePosition, with X as row and Y
                    ' as column.
                    If BoardEngine.ReadBoard(j, i).Type = BoardEngine.SelectedPiece.Type And _
                    BoardEngine.ReadBoard(j, i).Color = BoardEngine.SelectedPiece.Color And _
                    j = BoardEngine.SelectedPiecePosition.X And _
                    i = BoardEngine.SelectedPiecePosition.Y Then
                        B = New Bitmap(MyPath & "/images/selection.bmp")
                        B.MakeTransparent(Color.White)
                        R = New Rectangle(48 * i, 48 * j, 48, 48)
                        g.DrawImage(B, R, 0, 0, 48, 48, GraphicsUnit.Pixel)
                        B.Dispose()
                    End If
                    Log.Write("In the Out of Third if")
                    B = GetPieceBitMap(GetPieceId(BoardEngine.ReadBoard(j, i)))
                    R = New Rectangle(48 * i, 48 * j, 48, 48)
                    g.DrawImage(B, R, 0, 0, 48, 48, GraphicsUnit.Pixel)
                    B.Dispose()
                End If
            Next
        Next
        Log.Write("Out of For Loop in Render Function")
    End Sub

    ''' <summary>
    ''' Converts an engine position to file-and-rank text: Y picks the file, with 0 as h through 7
    ''' as a, and X+1 is the rank. For example X=1, Y=4 gives "d2", while a Y outside 0 to 7 gives
    ''' file "z". MakeMove reverses this for received network moves.
    ''' </summary>
    Public Function ToNotation(ByVal pos As clsPosition) As String

        Dim x As String
        Select Case pos.Y
            Case 0
                x = "h"
            Case 1
                x = "g"
            Case 2
                x = "f"
            Case 3
                x = "e"
            Case 4
                x = "d"
            Case 5
                x = "c"
            Case 6
                x = "b"
            Case 7
                x = "a"
            Case Else
                x = "z"
        End Select
        Return x & (pos.X + 1).ToString

    End Function

    Private Sub PicMainBoard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicMainBoard.Paint
        RenderCompleteBoard(e.Graphics)
    End Sub

    Private Sub BoardEngine_MoveCommited(ByVal movedata As String) Handles BoardEngine.MoveCommited

        Dim squares(), mymovedata As String

        ' Sound errors are swallowed, so a missing or unplayable sound file never interrupts the
        ' move. Stop first cuts any sound still playing.
        Try
            My.Computer.Audio.Stop()
            My.Computer.Audio.Play(AppConfig.GetValue("Sound", "MoveCommitted"))
        Catch ex As Exception

        End Try

        ' Each side of movedata is read as two single digits. The first digit is passed as the
        ' first clsPosition argument and the second as the second, then the position is rendered
        ' by ToNotation.
        squares = movedata.Split("-")

        mymovedata = ToNotation(New clsPosition(CInt(Mid(squares(0), 1, 1)), CInt(Mid(squares(0), 2, 1))))
        mymovedata = mymovedata & "-" & ToNotation(New clsPosition(CInt(Mid(squares(1), 1, 1)), CInt(Mid(squares(1), 2, 1))))

        ' A move seen while MoveOf is black starts a new list row. One seen while it is white is
        ' added to the last row as a sub-item, so each row holds a white move and its black reply.
        If BoardEngine.MoveOf = enPieceColor.PCWhite Then
            lstMove.Items(lstMove.Items.Count - 1).SubItems.Add(mymovedata)
        ElseIf BoardEngine.MoveOf = enPieceColor.PCBlack Then
            lstMove.Items.Add(mymovedata)
        End If
        ' The cut log is repainted after every move so a capture shows at once.
        picCutLog.Refresh()
        If IsNetworkGame Then
            ' The wire format is the Move message number, a pipe, then the notation such as
            ' "e2-e4". DataRecieved on the other side splits on the pipe.
            mymovedata = enNetworkMessage.Move & "|" & mymovedata
            If IsNetworkClient Then
                NClient.SendData(mymovedata)
            Else
                NServer.SendData(mymovedata)
            End If
        End If

    End Sub

    Private Sub BoardEngine_PawnPromoted(ByVal PieceColor As String) Handles BoardEngine.PawnPromoted

        ' Promotion is answered at once with a counselor; the player is not asked for a piece
        ' type.
        BoardEngine.PromotePawn(enPieceType.PTCounselor)

        Try
            My.Computer.Audio.Stop()
            My.Computer.Audio.Play(AppConfig.GetValue("Sound", "PawnPromotion"))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BoardEngine_PieceCut(ByVal piece As clsPiece) Handles BoardEngine.PieceCut
        ' Same sound pattern as MoveCommited: failures to play are ignored.
        Try
            My.Computer.Audio.Stop()
            My.Computer.Audio.Play(AppConfig.GetValue("Sound", "PawnCut"))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub mnuFile_CloseGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_CloseGame.Click

        ' Closing the program drops any network connection first, and the host also calls
        ' MakeMeOffline with the white player's name. No Disconnecting message is sent here,
        ' unlike the network-close menus.
        If IsNetworkGame Then
            If IsNetworkClient Then
                NClient.CloseConnection()
            Else
                NServer.CloseConnection()
                MakeMeOffline(PlayerWhite)
            End If
        End If
        SaveSettings()
        EndApplication()

    End Sub
    ''' <summary>
    ''' Lays out up to 32 captured pieces in four 24-pixel columns. Black ones fill column 0 top to
    ''' bottom and then column 1; white ones fill column 2 and then column 3. Each 48-pixel image is
    ''' drawn at half size. For example, after the eighth black piece J1 becomes 1, so the ninth,
    ''' with j = 8, lands at (24, 0).
    ''' </summary>
    Private Sub RenderCutLog(ByVal g As Graphics)

        Dim j As System.Int32 = 0
        Dim i As System.Int32 = 0

        Dim B As Bitmap
        Dim R As Rectangle
        Dim J1 As System.Int32 = 0
        Dim J2 As System.Int32 = 2
        Dim n As System.Int32

        For n = 0 To 31
            ' Empty CutLog slots are skipped, so the counters only advance for real captures.
            If Not BoardEngine.CutLog(n).IsNull Then
                ' Load the pic 
                B = GetPieceBitMap(GetPieceId(BoardEngine.CutLog(n)))
                ' Absorb the black Pic
                If BoardEngine.CutLog(n).Color = enPieceColor.PCBlack Then
                    R = New Rectangle(24 * J1, 24 * (j Mod 8), 24, 24)
                    g.DrawImage(B, R, 0, 0, 48, 48, GraphicsUnit.Pixel)
                    If j >= 7 Then
                        J1 = 1
                    End If
                    j += 1
                ElseIf BoardEngine.CutLog(n).Color = enPieceColor.PCWhite Then
                    R = New Rectangle(24 * J2, 24 * (i Mod 8), 24, 24)
                    g.DrawImage(B, R, 0, 0, 48, 48, GraphicsUnit.Pixel)
                    If i >= 7 Then
                        J2 = 3
                    End If
                    i += 1
                End If
                B.Dispose()
            End If

        Next

    End Sub

    Private Sub picCutLog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCutLog.Paint
        RenderCutLog(e.Graphics)
    End Sub

    ''' <summary>
    ''' frmOpacityBar works in percent while the form's Opacity is a 0 to 1 fraction, so 0.75 shows
    ''' as 75 and is divided back on return.
    ''' </summary>
    Private Sub mnuvisual_opacity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuvisual_opacity.Click
        Dim frm As New frmOpacityBar
        frm.OpacityValue = Opacity * 100
        frm.ShowDialog()
        Opacity = frm.OpacityValue / 100
        Me.Refresh()
    End Sub

#Region " Menu Click Events "

    Private Sub mnuFile_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_New.Click

        NewGame()

    End Sub
    ''' <summary>
    ''' Starts over by replacing the engine and hover position. In a network game each side names
    ''' only its own color: the joining client names black and the host names white. A local game
    ''' asks for both names. The move list is cleared and both picture boxes repainted, so nothing
    ''' of the last game stays shown.
    ''' </summary>
    Private Sub NewGame()
        mousepos = New clsPosition
        BoardEngine = New clsGameEngine
        Dim DefaultName As String = AppConfig.GetValue("GamePlay", "DefaultName")
        If IsNetworkGame Then
            If IsNetworkClient Then
                '' Since Form is Load we can set the player name and color here ..
                PlayerBlack = InputBox("Please Enter your Name (Black Player)", Application.ProductName, DefaultName)
            Else
                '' Since Form is Load we can set the player name and color here ..
                PlayerWhite = InputBox("Please Enter your Name (White Player)", Application.ProductName, DefaultName)
            End If
        Else

            '' Since Form is Load we can set the player name and color here ..
            PlayerWhite = InputBox("Please Enter your Name (White Player)", Application.ProductName, DefaultName)
            PlayerBlack = InputBox("Please Enter your Name (Black Player)", Application.ProductName, "")
        End If
        ' The fresh engine is started the same way as in Load, with logging off.
        BoardEngine.StartNewGame()
        BoardEngine.DoLogging = False
        lstMove.Items.Clear()
        picCutLog.Refresh()
        PicMainBoard.Refresh()


    End Sub
    Private Sub btnmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SaveSettings()
        EndApplication()
    End Sub
    Private Sub mnuMirolia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMirolia.Click
        ' Mono's shell execute does not hand a link on to the desktop, so on Linux xdg-open is named.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", "http://www.chessmaker.example")
        Else
            System.Diagnostics.Process.Start("http://www.chessmaker.example")
        End If
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Any resize, including a maximize, is answered by restoring the normal window state, so the
    ''' form stays at its normal size.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Handles the maximize operation of form
        Me.WindowState = FormWindowState.Normal
    End Sub

#End Region

#Region " Load / Save Changes "
    ''' <summary>
    ''' Accepts the stored opacity only if it is numeric and CInt of it lies in 0 to 1. CInt rounds,
    ''' so "0.75" passes the check as 1 yet is then applied as 0.75. Anything else, including
    ''' "FALSE", gives 0.75.
    ''' </summary>
    Private Sub LoadConfiguration()
        Dim OpacityValue As String
        OpacityValue = AppConfig.GetValue("Display", "Opacity")

        If OpacityValue <> "FALSE" AndAlso IsNumeric(OpacityValue) AndAlso CInt(OpacityValue) >= 0 AndAlso CInt(OpacityValue) <= 1 Then
            Opacity = CType(OpacityValue, Single)
        Else
            Opacity = 0.75
        End If
    End Sub
    ''' <summary>
    ''' Writes Opacity as the 0 to 1 fraction that LoadConfiguration reads back at the next start.
    ''' </summary>
    Private Sub SaveSettings()
        ' Save Opacity Setting
        AppConfig.SetValue("Display", "Opacity", Opacity)

    End Sub
#End Region

#Region " Network Enable Functions "

    ''' <summary>
    ''' Dispatches a received message by the number before the first pipe. A Move is replayed on the
    ''' board, and a Connecting message is ignored. A Disconnecting message declares this side the
    ''' winner and starts a new game.
    ''' </summary>
    Private Sub DataRecieved(ByVal data As String)
        Dim fields(), MsgType As String

        fields = data.Split("|")
        MsgType = fields(0)

        Select Case MsgType
            Case enNetworkMessage.Move
                MakeMove(fields(1))
            Case enNetworkMessage.Connecting
            Case enNetworkMessage.Disconnecting

                MsgBox("Your Partner has request to close the game." & ControlChars.NewLine & "You are the winner now. Click Ok to End existing game")
                NewGame()

        End Select

    End Sub

    ''' <summary>
    ''' Replays a peer's move as two clicks: the from-square and then the to-square go through
    ''' BoardEngine.MakeMove exactly as two MouseUp calls would. For "h2-h4", h gives Y = 7 - 7 = 0,
    ''' and the ranks give X = 1 and then X = 3.
    ''' </summary>
    Private Sub MakeMove(ByVal data As String)
        Dim OldPos As New clsPosition
        Dim NewPos As clsPosition
        Dim squares() As String

        squares = data.Split("-")

        ' The digit is the 1-based rank, so subtracting 1 gives the row X. ConvertStringtoInt counts
        ' a as 0 while ToNotation writes h for column 0, so the column Y is 7 less that number.
        OldPos.X = CInt(Mid(squares(0), 2, 1)) - 1
        OldPos.Y = 7 - ConvertStringtoInt(Mid(squares(0), 1, 1))

        ' The board is repainted after each accepted step, so the selection shows before the piece
        ' moves.
        If BoardEngine.MakeMove(OldPos) Then
            PicMainBoard.Refresh()
        End If

        NewPos = New clsPosition
        NewPos.X = CInt(Mid(squares(1), 2, 1)) - 1
        NewPos.Y = 7 - ConvertStringtoInt(Mid(squares(1), 1, 1))

        If BoardEngine.MakeMove(NewPos) Then
            PicMainBoard.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The Data argument is not used; the message text is fetched with NServer.GetInput instead.
    ''' </summary>
    Private Sub NServer_DataRecieved(ByVal Data As String) Handles NServer.DataRecieved
        ' Raised on the listener thread; the form is only touched from its own thread.
        BeginInvoke(New Action(Of String)(AddressOf DataRecieved), NServer.GetInput())

    End Sub

    ''' <summary>
    ''' Client counterpart of NServer_DataRecieved, with the same hop onto the UI thread.
    ''' </summary>
    Private Sub NClient_DataRecieve(ByVal Data As String) Handles NClient.DataRecieve
        BeginInvoke(New Action(Of String)(AddressOf DataRecieved), NClient.GetInput())
    End Sub

    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub mnuFile_Host_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Host.Click

        ' Set Network Player and Start New Network Game

        IsNetworkGame = True
        IsNetworkClient = False

        NServer = New RenraTo.clsServer

        NServer.IPAddr = Net.IPAddress.Parse("0.0.0.0")
        ' A port never saved in Options reads "FALSE", which Val turns into 0, a port the server refuses.
        NServer.Port = Val(AppConfig.GetValue("Settings", "Port"))

        NewGame()

        ' On failure the menus are restored and IsNetworkGame is cleared.
        If NServer.StartServer Then
            DisableNetworkMenuButThis("INTERNET")
            MakeMeOnline(PlayerWhite)
        Else
            EnableNetworkMenu()
            IsNetworkGame = False
            IsNetworkClient = True
        End If

    End Sub

    ''' <summary>
    ''' Joining sets the client flags before NewGame, so only the black name is asked for.
    ''' IPAddress.Parse throws on text that is not an address.
    ''' </summary>
    Private Sub mnuFile_Join_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Join.Click

        NClient = New RenraTo.clsClient
        IsNetworkGame = True
        IsNetworkClient = True

        Dim frm As New frmLANJoin
        frm.ShowDialog()

        ' A VB string compared with Nothing also matches an empty string, so a dialog left blank
        ' counts as no address and resets the flags and menus.
        If frm.IPAddr <> Nothing Then
            NClient.IPAddr = Net.IPAddress.Parse(frm.IPAddr)
            NClient.Port = frm.IPPort

            NewGame()

            If NClient.StartClient Then
                DisableNetworkMenuButThis("INTERNET")
            Else
                EnableNetworkMenu()
                IsNetworkGame = False
                IsNetworkClient = False
                MsgBox("Fail to Join the Game Host on IP Address " & NClient.IPAddr.ToString)

            End If
        Else
            EnableNetworkMenu()
            IsNetworkGame = False
            IsNetworkClient = False
            MsgBox("Unable to Detect the Host IP")
        End If

    End Sub

    ''' <summary>
    ''' Sends a Disconnecting message before closing, so the peer's DataRecieved shows its win and
    ''' starts a new game. The flags are cleared and the menus restored even when no network game
    ''' was running.
    ''' </summary>
    Private Sub mnuFile_NetworkClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_NetworkClose.Click

        If IsNetworkGame Then
            If IsNetworkClient Then
                NClient.SendData(enNetworkMessage.Disconnecting & "|CLOSING")
                NClient.CloseConnection()
            Else
                NServer.SendData(enNetworkMessage.Disconnecting & "|CLOSING")
                NServer.CloseConnection()
                MakeMeOffline(PlayerWhite)
            End If
        End If
        IsNetworkClient = False
        IsNetworkGame = False
        SaveSettings()
        EnableNetworkMenu()

    End Sub
    ''' <summary>
    ''' While a client is connecting, frmMsg is shown and RemoveMessageBox is cleared. This blocks
    ''' the host's clicks in MouseUp until ClientAccepted or ServerClosed sets it again.
    ''' </summary>
    Private Sub NServer_ServerSetupMessage(ByVal msg As String, ByVal msgNo As Integer) Handles NServer.ServerSetupMessage

        If msgNo = enNetworkMessage.ClientConnecting Then
            frmMsg.Message = msg
            frmMsg.MessageNo = msgNo.ToString
            frmMsg.Show()
            RemoveMessageBox = False
        End If
    End Sub
    Private Sub NServer_ClientAccepted() Handles NServer.ClientAccepted
        ' The accept event can arrive off the UI thread, so the handler re-posts itself with
        ' BeginInvoke and returns; only the second run touches the form.
        If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf NServer_ClientAccepted)) : Return
        MakeMeOffline(PlayerWhite)
        RemoveMessageBox = True
        frmMsg.Hide()
    End Sub
    ''' <summary>
    ''' The engine reports the losing color; any loser other than black is shown as a black win.
    ''' </summary>
    Private Sub BoardEngine_GameEnd(ByVal loser As VSChessEngine.enPieceColor) Handles BoardEngine.GameEnd
        Dim winner As String
        If loser = enPieceColor.PCBlack Then
            winner = "White"
        Else
            winner = "Black"
        End If
        MsgBox("Game Ends and the winner is " & winner)
    End Sub

    ''' <summary>
    ''' While the host waits on a connecting client, reactivating the main form brings frmMsg back
    ''' to the front.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If RemoveMessageBox = False And IsNetworkGame Then
            frmMsg.Show()
            frmMsg.Focus()
        End If

    End Sub
    Private Sub NServer_ServerClosed() Handles NServer.ServerClosed
        RemoveMessageBox = True
        frmMsg.Hide()
    End Sub
    Private Sub NClient_ClientSetupMessage(ByVal msg As String, ByVal msgNo As Integer) Handles NClient.ClientSetupMessage
        MsgBox(msg)

    End Sub

    Private Sub NClient_ClientSetupError(ByVal msg As String, ByVal msgNo As Integer) Handles NClient.ClientSetupError
        MsgBox(msg & Chr(13) & Chr(10) & msgNo)
    End Sub

    ''' <summary>
    ''' Same rule as Activated, and also hides frmMsg once the wait is over.
    ''' </summary>
    Private Sub frmMain_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        If RemoveMessageBox = False And IsNetworkGame Then
            frmMsg.Show()
            frmMsg.Focus()
        ElseIf IsNetworkGame And RemoveMessageBox Then
            frmMsg.Hide()
        End If

    End Sub


#End Region

#Region " Tools : Visualizations "

    ''' <summary>
    ''' Each background menu replaces BackgroundImage from the images folder. If loading fails, the
    ''' message box appears and the old image stays.
    ''' </summary>
    Private Sub mnubackground_default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_default.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_blackwhite.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnubackground_red_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_red.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_red.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try

    End Sub

    Private Sub mnubackground_metal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_metal.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_metal.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnubackground_pink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_pink.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_pink.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnubackground_green_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_green.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_green.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnubackground_blue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_blue.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_blue.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnubackground_rainbow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackground_rainbow.Click
        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_rainbow.png")
            Me.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    ''' <summary>
    ''' Board menus swap only Board_Bitmap and repaint PicMainBoard; a failed load keeps the
    ''' previous board.
    ''' </summary>
    Private Sub mnuBoardBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoardBlack.Click
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_4.png")
            PicMainBoard.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnuBoardDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoardDefault.Click
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_1.png")
            PicMainBoard.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnuBoardGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoardGreen.Click
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_3.png")
            PicMainBoard.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnuBoardRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoardRed.Click
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_2.png")
            PicMainBoard.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    Private Sub mnuGreenBrownie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGreenBrownie.Click
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_5.png")
            PicMainBoard.Refresh()
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
    End Sub

    ''' <summary>
    ''' Same percent-to-fraction round trip as the opacity menu, through frmOption.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Dim frm As New frmOption
        frm.OpacityValue = Opacity * 100
        frm.ShowDialog()
        Opacity = frm.OpacityValue / 100
        Me.Refresh()
    End Sub
  
#End Region

#Region " LAN Code through Tier 3 Dll"

   
    ''' <summary>
    ''' Hosts on the LAN with a port from frmLanHost, and cancelling the dialog returns before any
    ''' flag or server changes. Unlike the internet host, MakeMeOnline is not called, and success
    ''' enables the LAN close item.
    ''' </summary>
    Private Sub mnuFile_LANHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_LANHost.Click

        Dim frm As New frmLanHost
        frm.ShowDialog()
        Dim LocalPort As Integer
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            LocalPort = frm.Port
        Else
            Exit Sub
        End If

        IsNetworkGame = True
        IsNetworkClient = False

        NServer = New RenraTo.clsServer

        NServer.IPAddr = Net.IPAddress.Parse("0.0.0.0")
        NServer.Port = LocalPort

        NewGame()

        If NServer.StartServer Then
            DisableNetworkMenuButThis("LAN")
        Else
            EnableNetworkMenu()
            IsNetworkGame = False
        End If

    End Sub

    ''' <summary>
    ''' Restores the menus for a game with no connection: the new, host and join items are on and
    ''' both network-close items off.
    ''' </summary>
    Private Sub EnableNetworkMenu()

        mnuFile_New.Enabled = True
        mnuFile_Join.Enabled = True
        mnuFile_Host.Enabled = True
        mnuFile_LANJoin.Enabled = True
        mnuFile_LANHost.Enabled = True
        mnuFile_NetworkClose.Enabled = False
        mnuFile_CloseLANGame.Enabled = False

    End Sub
    ''' <summary>
    ''' Locks the new, host and join items during a network game. "LAN" enables the LAN close item,
    ''' and any other string enables the network close item.
    ''' </summary>
    Private Sub DisableNetworkMenuButThis(ByVal enableme As String)

        mnuFile_New.Enabled = False
        mnuFile_Join.Enabled = False
        mnuFile_Host.Enabled = False
        mnuFile_LANJoin.Enabled = False
        mnuFile_LANHost.Enabled = False
        If enableme = "LAN" Then
            mnuFile_NetworkClose.Enabled = False
            mnuFile_CloseLANGame.Enabled = True
        Else
            mnuFile_NetworkClose.Enabled = True
            mnuFile_CloseLANGame.Enabled = False
        End If
    End Sub
    Private Sub mnuFile_LANJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_LANJoin.Click
        NClient = New RenraTo.clsClient
        IsNetworkGame = True
        IsNetworkClient = True

        Dim frm As New frmLANJoin
        frm.ShowDialog()

        If frm.IPAddr <> Nothing AndAlso frm.IPAddr.ToString <> "0.0.0.0" Then
            NClient.IPAddr = Net.IPAddress.Parse(frm.IPAddr)
            NClient.Port = frm.IPPort

            NewGame()

            If NClient.StartClient Then
                DisableNetworkMenuButThis("LAN")
            Else
                EnableNetworkMenu()
                IsNetworkGame = False
                IsNetworkClient = False
                MsgBox("Fail to Join the Game Host on IP Address " & NClient.IPAddr.ToString)

            End If
        Else
            EnableNetworkMenu()
            IsNetworkGame = False
            IsNetworkClient = False
            MsgBox("Unable to Detect the Host IP or You have cancel the Join operation." & ControlChars.NewLine _
            & "Starting a New Game for you")
            NewGame()
        End If


    End Sub

    ''' <summary>
    ''' Same as the network close menu, but without MakeMeOffline for the host.
    ''' </summary>
    Private Sub mnuFile_CloseLANGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_CloseLANGame.Click
        If IsNetworkGame Then
            If IsNetworkClient Then
                NClient.SendData(enNetworkMessage.Disconnecting & "|CLOSING")
                NClient.CloseConnection()
            Else
                NServer.SendData(enNetworkMessage.Disconnecting & "|CLOSING")
                NServer.CloseConnection()
            End If
        End If
        IsNetworkClient = False
        IsNetworkGame = False
        SaveSettings()
        EnableNetworkMenu()
    End Sub

#End Region

#Region " Change Piece Style "

    ''' <summary>
    ''' Piece style menus only change the set name read by GetPieceBitMap. PicMainBoard is repainted
    ''' now, and the cut log picks up the set at its next paint.
    ''' </summary>
    Private Sub mnuPieceDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPieceDefault.Click
        CurrentPieceGraphics = "Default"
        PicMainBoard.Refresh()
    End Sub

    Private Sub mnuPieceMaya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPieceMaya.Click
        CurrentPieceGraphics = "Maya"
        PicMainBoard.Refresh()
    End Sub

    Private Sub mnuPieceKingDom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPieceKingDom.Click
        CurrentPieceGraphics = "Kingdom"
        PicMainBoard.Refresh()
    End Sub

    Private Sub mnuPieceDaldatec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPieceDaldatec.Click
        CurrentPieceGraphics = "Daldatec"
        PicMainBoard.Refresh()
    End Sub

    Private Sub mnuPieceLucena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPieceLucena.Click
        CurrentPieceGraphics = "Lucena"
        PicMainBoard.Refresh()
    End Sub

#End Region

#Region " Theme Selection "

    ''' <summary>
    ''' Themes set the piece set, board and background together. Each image load has its own Try, so
    ''' a missing board image still lets the background change.
    ''' </summary>
    Private Sub mnuThemeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeDefault.Click
        CurrentPieceGraphics = "Default"

        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_1.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try

        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_blackwhite.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
        PicMainBoard.Refresh()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Pairs the Maya pieces with board_5 and the metal background.
    ''' </summary>
    Private Sub mnuThemeBlackWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeBlackWhite.Click
        CurrentPieceGraphics = "Maya"

        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_5.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try

        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_metal.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
        PicMainBoard.Refresh()
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Pairs the Daldatec pieces with board_3 and the rainbow background.
    ''' </summary>
    Private Sub mnuThemeDaldatec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeDaldatec.Click
        CurrentPieceGraphics = "Daldatec"
        
        Try
            Board_Bitmap = New Bitmap(MyPath & "/images/board_3.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try

        Try
            Me.BackgroundImage = New Bitmap(MyPath & "/images/ui_rainbow.png")
        Catch
            MsgBox("Some Error Occur During Loading of Background")
        End Try
        PicMainBoard.Refresh()
        Me.Refresh()

    End Sub

#End Region

End Class
