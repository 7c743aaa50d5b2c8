Imports System.Math
Imports RenraTo.clsLog


Public Class clsGameEngine


#Region "-- Variables Defination --"

#Region "-- Constants --"
    Private Const CON_CLASSVERSION As String = "1.2.20070922"
#End Region

#Region "-- Private Initialized --"
    Private t_Logging As Boolean = False
    Private t_IsSelected As Boolean
    Private t_SelectedPiece As clsPiece
    Private t_SelectedPiecePosition As clsPosition
#End Region


#Region "-- Public With Events --"
    Public Event PieceSelected()
    Public Event PieceDeselected()
    Public Event InvalidMove(ByVal msg As String)
    Public Event KingChecked(ByVal KingColor As String)
    Public Event PawnPromoted(ByVal PieceColor As String)
    Public Event PieceCut(ByVal piece As clsPiece)
    Public Event MoveCommited(ByVal movedata As String)
    Public Event GameEnd(ByVal loser As enPieceColor)
#End Region

#Region "-- Private With Events-- "

#End Region

    Private Log As RenraTo.clsLog
    ''' <summary>
    ''' Board(X, Y): X is the row, with white on rows 0 and 1 and black on rows 6 and 7; Y is the
    ''' column. Empty squares hold a blank clsPiece, never Nothing.
    ''' </summary>
    Private Board(7, 7) As clsPiece
    ''' <summary>
    ''' 32 slots, one for each piece of a full set.
    ''' </summary>
    Private CutPiece(31) As clsPiece
    Private WKing_Pos As clsPosition             ' To Hold the Position of King Piece . useful for Checkmate condition
    Private BKing_Pos As clsPosition             ' To Hold the Position of King Piece . useful for Checkmate condition
    Private CurrentMove As enPieceColor
    Private IsWKingmoved As Boolean              ' Flag to know the White King is moved in its life or not
    Private IsBKingmoved As Boolean              ' Flag to know the Black King is moved in its life or not
    Private IsWRook1Moved As Boolean             ' Flag to know the First White Rook is moved in its life or not
    Private IsWRook2Moved As Boolean             ' Flag to know the Second White Rook is moved in its life or not
    Private IsBRook1Moved As Boolean             ' Flag to know the First Black Rook is moved in its life or not
    Private IsBRook2Moved As Boolean             ' Flag to know the Second Black Rook is moved in its life or not
    Private IsWKingChecked As Boolean            ' Flag to know the King is Checked or not
    Private IsBkingChecked As Boolean            ' Flag to know the King is Checked or not
    Private ToPromotePiece As clsPiece
    Private ToPromotePosition As clsPosition


#End Region

#Region "-- Private Function  / Subs --"

    Private Sub Initialize()

        t_Logging = False
        Log = New RenraTo.clsLog("GameEngine", Me.ClassVersion)

        Log.DoLogging() = t_Logging
        Log.AddDateTimeStamp() = True


        Log.Write("In the Initialize Function")


        Dim i As Integer
        Dim J As Integer

        For i = 0 To 7
            For J = 0 To 7
                Board(i, J) = New clsPiece
            Next J
        Next i


        For i = 0 To 31
            CutPiece(i) = New clsPiece
        Next


        ' SetUpNewGame calls CopyAs on every cell, so each cell must already hold a clsPiece.
        SetUpNewGame()
    End Sub
    Private Sub SetUpNewGame()

        Dim i As Integer
        Dim J As Integer

        ' Blanks each cell in place instead of replacing the object.
        For i = 0 To 7
            For J = 0 To 7
                Board(i, J).CopyAs(New clsPiece)
            Next
        Next

        For i = 0 To 7

            Board(0, i).Color = enPieceColor.PCWhite
            Board(1, i).Color = enPieceColor.PCWhite
            Board(1, i).Type = enPieceType.PTPawn

            Board(6, i).Color = enPieceColor.PCBlack
            Board(6, i).Type = enPieceType.PTPawn
            Board(7, i).Color = enPieceColor.PCBlack
        Next


        Board(0, 0).Type = enPieceType.PTRook
        Board(0, 1).Type = enPieceType.PTKnight
        Board(0, 2).Type = enPieceType.PTBishop
        ' Both sides put the king on column 3 and the counselor on column 4.
        Board(0, 3).Type = enPieceType.PTKing
        Board(0, 4).Type = enPieceType.PTCounselor
        Board(0, 5).Type = enPieceType.PTBishop
        Board(0, 6).Type = enPieceType.PTKnight
        Board(0, 7).Type = enPieceType.PTRook

        Board(7, 0).Type = enPieceType.PTRook
        Board(7, 1).Type = enPieceType.PTKnight
        Board(7, 2).Type = enPieceType.PTBishop
        Board(7, 3).Type = enPieceType.PTKing
        Board(7, 4).Type = enPieceType.PTCounselor
        Board(7, 5).Type = enPieceType.PTBishop
        Board(7, 6).Type = enPieceType.PTKnight
        Board(7, 7).Type = enPieceType.PTRook

        ' White moves first.
        CurrentMove = enPieceColor.PCWhite
        t_IsSelected = False
        t_SelectedPiece = New clsPiece
        t_SelectedPiecePosition = New clsPosition

        IsBKingmoved = False
        IsWKingmoved = False
        IsWRook1Moved = False
        IsWRook2Moved = False
        IsBRook1Moved = False
        IsBRook2Moved = False
        IsWKingChecked = False
        IsBkingChecked = False
        ToPromotePiece = New clsPiece
        ToPromotePosition = New clsPosition
        WKing_Pos = New clsPosition
        BKing_Pos = New clsPosition
        Call GetKingPosition()
    End Sub

    Private Sub GetKingPosition()
        Dim i As Integer
        Dim J As Integer

        For i = 0 To 7
            For J = 0 To 7
                If Board(i, J).Type = enPieceType.PTKing Then
                    If Board(i, J).Color = enPieceColor.PCBlack Then
                        BKing_Pos.X = i
                        BKing_Pos.Y = J
                    ElseIf Board(i, J).Color = enPieceColor.PCWhite Then
                        WKing_Pos.X = i
                        WKing_Pos.Y = J
                    End If
                End If
            Next J
        Next i
    End Sub

    ''' <summary>
    ''' Returns the first king of forColor in scan order. If there is none, it returns a default
    ''' clsPosition.
    ''' </summary>
    Private Function GetKingPosition(ByVal tmpBoard(,) As clsPiece, ByVal forColor As enPieceColor) As clsPosition

        Dim i As Integer
        Dim J As Integer

        For i = 0 To 7
            For J = 0 To 7
                If tmpBoard(i, J).Type = enPieceType.PTKing Then
                    If tmpBoard(i, J).Color = enPieceColor.PCBlack AndAlso forColor = enPieceColor.PCBlack Then
                        Return New clsPosition(i, J)
                    ElseIf tmpBoard(i, J).Color = enPieceColor.PCWhite AndAlso forColor = enPieceColor.PCWhite Then
                        Return New clsPosition(i, J)
                    End If
                End If
            Next J
        Next i

        Return New clsPosition
    End Function

    Private Sub EnableLogging(ByVal Status As Boolean)
        Log.DoLogging() = Status

        Dim i As Integer
        Dim J As Integer
        For i = 0 To 7
            For J = 0 To 7
                Board(i, J).DoLogging() = Status
            Next J
        Next i

    End Sub
    ''' <summary>
    ''' A king is in check when some piece of the other colour passes both its own pattern test and
    ''' the path test to the king's square. For PCNULL neither branch runs and the result is False.
    ''' </summary>
    Private Function IsKingCheck(ByVal tmpBoard(,) As clsPiece, ByVal Checkfor As enPieceColor) As Boolean

        Dim i, J As Integer

        Dim KingPos As clsPosition = GetKingPosition(tmpBoard, Checkfor)

        For i = 0 To 7
            For J = 0 To 7
                If Checkfor = enPieceColor.PCBlack Then
                    If (tmpBoard(i, J).Color = enPieceColor.PCWhite) Then
                        If tmpBoard(i, J).Move_Validator(New clsPosition(i, J), KingPos) Then
                            If Piece_Move_Validation(New clsPosition(i, J), KingPos, tmpBoard) Then Return True
                        End If
                    End If
                ElseIf Checkfor = enPieceColor.PCWhite Then
                    If (tmpBoard(i, J).Color = enPieceColor.PCBlack) Then
                        If tmpBoard(i, J).Move_Validator(New clsPosition(i, J), KingPos) Then
                            If Piece_Move_Validation(New clsPosition(i, J), KingPos, tmpBoard) Then Return True

                        End If
                    End If
                End If
            Next
        Next
        Return False
    End Function
    ''' <summary>
    ''' Simulates the selected piece moving to pos on a private copy and asks whether Checkfor's
    ''' king is then attacked. The target's old piece is overwritten, so a capture is counted. The
    ''' result is False when nothing is selected or the piece's pattern rejects pos.
    ''' </summary>
    Private Function IsKingCheck_BeforeMove(ByVal tmpBoard1(,) As clsPiece, ByVal Checkfor As enPieceColor, ByVal pos As clsPosition) As Boolean


        Dim i, J As Integer
        Dim tmpboard(7, 7) As clsPiece

        For i = 0 To 7
            For J = 0 To 7
                ' Each cell is rebuilt as a new clsPiece, so the simulated move writes to these
                ' objects and not to the cells of the board passed in.
                tmpboard(i, J) = New clsPiece(tmpBoard1(i, J))
            Next
        Next

        If Me.IsPieceSelected Then
            If tmpboard(Me.SelectedPiecePosition.X, Me.SelectedPiecePosition.Y).Move_Validator(Me.SelectedPiecePosition, pos) Then

                tmpboard(Me.SelectedPiecePosition.X, Me.SelectedPiecePosition.Y).Type = enPieceType.PTNull
                tmpboard(Me.SelectedPiecePosition.X, Me.SelectedPiecePosition.Y).Color = enPieceColor.PCNULL

                tmpboard(pos.X, pos.Y).Type = Me.SelectedPiece.Type
                tmpboard(pos.X, pos.Y).Color = Me.SelectedPiece.Color

                Return IsKingCheck(tmpboard, Checkfor)
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns a new object, so changing the result does not change the board cell.
    ''' </summary>
    Private Function ReadPieceonBoard(ByVal Pos As clsPosition) As clsPiece
        Return New clsPiece(Board(Pos.X, Pos.Y))
    End Function

    ''' <summary>
    ''' CopyAs fills the existing selection objects, so references obtained from SelectedPiece and
    ''' SelectedPiecePosition follow later selections.
    ''' </summary>
    Private Sub MakePieceSelected(ByVal pos As clsPosition)

        Log.Write("MakePieceSelected :: Will Select the Piece now at Pos x::" & pos.X & " Y::" & pos.Y)

        t_SelectedPiece.CopyAs(ReadPieceonBoard(pos))
        t_SelectedPiecePosition.CopyAs(pos)
        t_IsSelected = True
        Log.Write("Piece is now Marked Selected. Selected Piece is : " & vbCrLf & t_SelectedPiece.Type.ToString & " " & t_SelectedPiecePosition.X & " " & t_SelectedPiecePosition.Y)
    End Sub

    Private Sub UnselectPiece(ByVal Pos As clsPosition)


        t_SelectedPiece.CopyAs(New clsPiece)
        t_SelectedPiecePosition.CopyAs(New clsPosition)
        t_IsSelected = False

        Log.Write("Piece at position after deselection :: " & ReadPieceonBoard(Pos).Type.ToString)

    End Sub

    ''' <summary>
    ''' Returns the opposite colour; an empty piece stays PCNULL.
    ''' </summary>
    Private Function ChangeMyColor(ByVal piece As clsPiece) As enPieceColor

        If piece.Color = enPieceColor.PCNULL Then Return enPieceColor.PCNULL
        If piece.Color = enPieceColor.PCBlack Then
            Return enPieceColor.PCWhite
        Else
            Return enPieceColor.PCBlack
        End If
    End Function

    ''' <summary>
    ''' Checks run in this order: a piece is selected, the target is not own colour, the piece's own
    ''' pattern, king exposure, then the path. Each failure except the path raises its own
    ''' InvalidMove. MakeMove adds another after any False, so a blocked path gives the host one
    ''' message and the rest give two.
    ''' </summary>
    Private Function IsValidMove(ByVal pos As clsPosition) As Boolean

        ' To Check the new Pos validity

        Log.Write("In the IsValidMove function")
        If Not Me.IsPieceSelected Then

            'also Check here if there is no piece selected
            Log.Write("In IsValidMove : Not Me.IsPieceSelected ")
            RaiseEvent InvalidMove("Piece is not Selected")
            Return False

        End If

        If SelectedPiece.Color = ReadPieceonBoard(pos).Color Then

            Log.Write("In IsValidMove : Me.SelectedPiece.Color = Me.ReadPieceonBoard(pos).Color")
            RaiseEvent InvalidMove("Same Color Piece at other end")
            Return False
        End If

        If Not SelectedPiece.Move_Validator(Me.SelectedPiecePosition, pos) Then           ' Check Piece Moves
            ' Means NO Valid Move

            Log.Write("In IsValidMove : Move Validator from Piece Class Fails")
            RaiseEvent InvalidMove("Invalid Move : Piece cannot move to that location")
            Return False
        End If

        ''''''' Checking King Exposing

        Dim i, J As Integer
        Dim tmpboard(7, 7) As clsPiece

        For i = 0 To 7
            For J = 0 To 7
                tmpboard(i, J) = New clsPiece(Board(i, J))
            Next
        Next


        ' CurrentMove is still the mover's colour here, so this tests the mover's own king after
        ' the simulated move.
        If IsKingCheck_BeforeMove(tmpboard, CurrentMove, pos) Then
            Log.Write("In IsValidMove : King Check")
            RaiseEvent InvalidMove("This move will make your King Checked")
            Return False
        End If

        Log.Write("In IsValidMove : In Select Case")

        ' Pass a copy of the selected position, because the path walkers advance their start
        ' position in place. Passing SelectedPiecePosition itself would shift the stored selection
        ' along the path.
        Return Piece_Move_Validation(New clsPosition(SelectedPiecePosition), pos, Board)
    End Function

    ''' <summary>
    ''' Callers run Move_Validator first, so this only checks what lies between the squares. Curpos
    ''' is advanced in place by the walkers, so callers pass a copy. Any type not listed ends the
    ''' function with Boolean's default, False.
    ''' </summary>
    Private Function Piece_Move_Validation(ByVal Curpos As clsPosition, ByVal Pos As clsPosition, ByVal tmpBd(,) As clsPiece) As Boolean

        Dim i, J As Integer
        Dim tmpBoard(7, 7) As clsPiece

        For i = 0 To 7
            For J = 0 To 7
                tmpBoard(i, J) = New clsPiece(tmpBd(i, J))
            Next
        Next


        Select Case tmpBoard(Curpos.X, Curpos.Y).Type
            Case enPieceType.PTBishop
                ' Now find the path whether path clear or not.

                Return Diagonal_Movecheck(Curpos, Pos, tmpBoard)


            Case enPieceType.PTCounselor

                ' Equal row and column distance means a diagonal; anything else is treated as a
                ' straight line. Example: (0,4) to (3,7) is diagonal, and (0,4) to (0,7) is
                ' straight.
                If (Abs(Curpos.X - Pos.X) = Abs(Curpos.Y - Pos.Y)) Then
                    Return Diagonal_Movecheck(Curpos, Pos, tmpBoard)
                Else
                    Return Rook_Movecheck(Curpos, Pos, tmpBoard)
                End If

            Case enPieceType.PTKing

                Return King_MoveCheck(Curpos, Pos, tmpBoard)

            Case enPieceType.PTKnight          ' Night has no need to check for spaces coz it's going to jump so no space check. 
                Return True

            Case enPieceType.PTPawn

                Return Pawn_MoveCheck(Curpos, Pos, tmpBoard)


            Case enPieceType.PTRook
                Return Rook_Movecheck(Curpos, Pos, tmpBoard)

            Case enPieceType.PTNull
                ' Null Cannot reach here as to select piece to play. it must be full piece not empty.
                Return False

        End Select


    End Function

    ''' <summary>
    ''' Order matters: record any captured piece before the target is overwritten, copy the mover
    ''' in, flip the turn, report the move, then report the capture (so its sound comes last, as the
    ''' promotion's does), blank the origin, then clear the selection.
    ''' </summary>
    Private Function CommitMove(ByVal pos As clsPosition) As Boolean


        Dim cut As clsPiece = Nothing
        If Not Board(pos.X, pos.Y).IsNull Then
            Dim k As Integer
            ' Captures fill the first empty slot. If all 32 slots are taken, the capture is not
            ' recorded and no PieceCut is raised.
            For k = 0 To 31
                If CutPiece(k).IsNull Then
                    CutPiece(k).Color = Board(pos.X, pos.Y).Color
                    CutPiece(k).Type = Board(pos.X, pos.Y).Type
                    cut = CutPiece(k)
                    Exit For
                End If
            Next
        End If

        Log.Write("In the CommitMove ")
        Board(pos.X, pos.Y).CopyAs(ReadPieceonBoard(SelectedPiecePosition))
        ' A king two columns over has castled: the rook from that side's corner takes the square
        ' the king passed.
        If Board(pos.X, pos.Y).Type = enPieceType.PTKing And Abs(pos.Y - SelectedPiecePosition.Y) = 2 Then
            Dim RookY As Integer = If(pos.Y > SelectedPiecePosition.Y, 7, 0)
            Board(pos.X, (pos.Y + SelectedPiecePosition.Y) \ 2).CopyAs(Board(pos.X, RookY))
            Board(pos.X, RookY).CopyAs(New clsPiece)
        End If

        ' Need to Change the Move Number here coz first move will be white then black then white back Forth move

        CurrentMove = ChangeMyColor(ReadPieceonBoard(SelectedPiecePosition))
        ' Move text is origin row and column, a dash, then target row and column. Example: row 1
        ' column 3 to row 3 column 3 gives "13-33".
        Dim tmpMove As String = SelectedPiecePosition.X.ToString & SelectedPiecePosition.Y.ToString & "-" & pos.X.ToString & pos.Y.ToString
        RaiseEvent MoveCommited(tmpMove)
        If cut IsNot Nothing Then RaiseEvent PieceCut(cut)

        ' Delete old && blanck 
        Board(SelectedPiecePosition.X, SelectedPiecePosition.Y).CopyAs(New clsPiece)
        Call Me.UnselectPiece(pos)

    End Function

    ''' <summary>
    ''' A pawn on row 0 or row 7 is treated as promotable whatever its colour. The first one found
    ''' in scan order is stored for PromotePawn.
    ''' </summary>
    Private Function CheckPawnPromotion() As Boolean

        Dim i, J As Integer
        For i = 0 To 7
            For J = 0 To 7

                If Board(i, J).Type = enPieceType.PTPawn Then
                    If i = 0 Then
                        ' White Pawn Promotion Time

                        ToPromotePiece.CopyAs(Board(i, J))
                        ToPromotePosition.CopyAs(New clsPosition(i, J))
                        RaiseEvent PawnPromoted(Board(i, J).Color.ToString)


                        Return True
                    ElseIf i = 7 Then
                        ' Black Pawn Promotion Time
                        ToPromotePiece.CopyAs(Board(i, J))
                        ToPromotePosition.CopyAs(New clsPosition(i, J))
                        RaiseEvent PawnPromoted(Board(i, J).Color.ToString)


                        Return True
                    End If
                End If
            Next J
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Only the side to move is tested, and only when its check flag is set. Not being in check
    ''' always returns False. Every piece of that side is tried against all 64 squares. The first
    ''' move that leaves its king out of check returns False; if none is found, it returns True.
    ''' </summary>
    Private Function CheckForGameEnd() As Boolean
        Dim tmpBoard(7, 7) As clsPiece
        Dim Loser As enPieceColor

        '''''''''''''''''''''''''''''''''''''''''''
        ' First to Check if Current King is Checked...

        Dim checkmate As Boolean = False
        Dim check As Boolean = False

        'check for king check
        Dim i As Integer
        Dim J As Integer

        For i = 0 To 7
            For J = 0 To 7
                tmpBoard(i, J) = New clsPiece(Board(i, J))
            Next
        Next

        If MoveOf = enPieceColor.PCBlack Then
            If IsBkingChecked Then
                check = True
                Loser = enPieceColor.PCBlack
            End If
        ElseIf MoveOf = enPieceColor.PCWhite Then
            If IsWKingChecked Then
                check = True
                Loser = enPieceColor.PCWhite
            End If
        Else
            Return False
        End If

        If Not check Then Return False
        Dim curpos As clsPosition
        Dim newpos As clsPosition

        'And if he is then Check if he can make Any move ........
        For i = 0 To 7
            For J = 0 To 7
                If Not tmpBoard(i, J).IsNull And tmpBoard(i, J).Color = Loser Then
                    curpos = New clsPosition(i, J)
                    ' now acting as the Other Guy to find all the poss for Win or Draw
                    Dim k, l As Integer
                    Dim CurrentPiece As New clsPiece(tmpBoard(i, J))

                    For k = 0 To 7
                        For l = 0 To 7
                            newpos = New clsPosition(k, l)

                            ' A square held by the loser's own piece is no escape: the path walkers
                            ' accept any target, as IsValidMove refuses own-colour targets first.
                            If CurrentPiece.Move_Validator(curpos, newpos) AndAlso tmpBoard(k, l).Color <> Loser Then
                                ' curpos is reused for every target in the inner loop. The path
                                ' walkers move their start position, so they get a fresh copy each
                                ' time.
                                If Piece_Move_Validation(New clsPosition(curpos), newpos, tmpBoard) Then


                                    Dim x, y As Integer
                                    ' A fresh board per candidate, so each trial move starts from
                                    ' the real position. The target is overwritten, so captures
                                    ' count as escapes.
                                    Dim tmpBoard1(7, 7) As clsPiece
                                    For x = 0 To 7
                                        For y = 0 To 7
                                            tmpBoard1(x, y) = New clsPiece(tmpBoard(x, y))
                                        Next
                                    Next


                                    ' Make The Temp Move on new Board
                                    tmpBoard1(newpos.X, newpos.Y).Color = tmpBoard1(curpos.X, curpos.Y).Color
                                    tmpBoard1(newpos.X, newpos.Y).Type = tmpBoard1(curpos.X, curpos.Y).Type
                                    tmpBoard1(curpos.X, curpos.Y).Color = enPieceColor.PCNULL
                                    tmpBoard1(curpos.X, curpos.Y).Type = enPieceType.PTNull

                                    If IsKingCheck(tmpBoard1, Loser) Then
                                        Log.DoLogging = True

                                        Log.Write("currentpos.X : " & curpos.X & "== currentpos.Y" & curpos.Y)
                                        Log.Write("Player At Position : " & CType(CurrentPiece.Type, Integer) & "== color" & CType(CurrentPiece.Color, Integer))
                                        Log.DoLogging = t_Logging

                                        checkmate = True
                                    Else
                                        checkmate = False
                                        Return False

                                    End If
                                End If
                            End If
                        Next l
                    Next k
                End If
            Next J
        Next i


        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Whether he is checkmate or Not.
        Return True

    End Function

    ''' <summary>
    ''' Walks from CurPos towards NewPos one square at a time and advances CurPos itself. Any
    ''' occupied square before NewPos gives False. Reaching NewPos gives True whatever stands there,
    ''' because own-colour targets are refused by the caller. Example: (2,0) to (5,3) checks (3,1)
    ''' and (4,2), then stops at (5,3). The loop counter only bounds the walk; every exit is a
    ''' Return.
    ''' </summary>
    Private Function Diagonal_Movecheck(ByVal CurPos As clsPosition, ByVal NewPos As clsPosition, ByVal tmpBoard(,) As clsPiece) As Boolean

        Dim K As Integer

        ' First to check who is higher among two for making progressive loop from low to high
        If CurPos.X < NewPos.X Then
            'This mean Currentpos.x is Lower and Newpos.x is Higher

            If CurPos.Y < NewPos.Y Then
                ' In this case currentpos.y is Lower and Newposition.y is Higher
                For K = CurPos.X To NewPos.X

                    CurPos.X += 1
                    CurPos.Y += 1
                    If CurPos.X = NewPos.X And CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next

            Else
                ' case  CurPos.Y > NewPos.Y

                For K = CurPos.X To NewPos.X
                    CurPos.X += 1
                    CurPos.Y -= 1
                    If CurPos.X = NewPos.X And CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next
            End If

        Else      ' case  CurPos.X > NewPos.X

            If CurPos.Y < NewPos.Y Then
                ' In this case currentpos.y is Lower and Newposition.y is Higher
                For K = CurPos.X To NewPos.X Step -1
                    CurPos.X -= 1
                    CurPos.Y += 1
                    If CurPos.X = NewPos.X And CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next
            Else
                ' case  CurPos.Y > NewPos.Y

                For K = CurPos.X To NewPos.X Step -1
                    CurPos.X -= 1
                    CurPos.Y -= 1
                    If CurPos.X = NewPos.X And CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Same in-place walk as Diagonal_Movecheck along a row or column. Equal X means the piece
    ''' moves along Y; otherwise it moves along X. Only the coordinate that changes is compared with
    ''' the target.
    ''' </summary>
    Private Function Rook_Movecheck(ByVal CurPos As clsPosition, ByVal NewPos As clsPosition, ByVal tmpBoard(,) As clsPiece) As Boolean

        Dim K As Integer

        ' See Whether the Move is in Straight Forward or Backward
        If CurPos.X = NewPos.X Then
            'The piece moves horizontally

            If CurPos.Y < NewPos.Y Then
                ' In this case currentpos.y is Lower and Newposition.y is Higher
                ' Piece moves forward in y direction
                For K = CurPos.Y To NewPos.Y
                    CurPos.Y += 1
                    If CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next
            Else
                ' In this case currentpos.y is higher and Newposition.y is Lower
                ' Piece moves backword in y direction
                For K = CurPos.Y To NewPos.Y Step -1
                    CurPos.Y -= 1
                    If CurPos.Y = NewPos.Y Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        End If
                    End If
                Next
            End If
        ElseIf CurPos.X < NewPos.X Then
            ' The piece moves vertically in downward direction
            For K = CurPos.X To NewPos.X
                CurPos.X += 1
                If CurPos.X = NewPos.X Then
                    Return True
                Else
                    If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                        Return False
                    End If
                End If
            Next
        Else
            ' The piece move to upward in x direction
            For K = CurPos.X To NewPos.X Step -1
                CurPos.X -= 1
                If CurPos.X = NewPos.X Then
                    Return True
                Else
                    If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                        Return False
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' A step to any of the four diagonal neighbours is a capture and needs an opposite-colour
    ''' piece there. This test does not look at direction. A straight move needs every square up to
    ''' and including the target to be empty.
    ''' </summary>
    Private Function Pawn_MoveCheck(ByVal CurPos As clsPosition, ByVal NewPos As clsPosition, ByVal tmpBoard(,) As clsPiece) As Boolean


        Log.Write("Pawn_MoveCheck : Called")
        ' First to find whether the Piece is Moving only once.. which is The kiling move for it.
        If ((CurPos.Y - 1 = NewPos.Y) Or (CurPos.Y + 1 = NewPos.Y)) And ((CurPos.X - 1 = NewPos.X) Or (CurPos.X + 1 = NewPos.X)) Then
            ' See whether there is a opponent piece at that location
            Log.Write("Pawn_MoveCheck : If Side Move")
            If tmpBoard(NewPos.X, NewPos.Y).IsNull Then Return False
            If tmpBoard(NewPos.X, NewPos.Y).Color = tmpBoard(CurPos.X, CurPos.Y).Color Then Return False

            Return True

        End If

        Log.Write("Pawn_MoveCheck : not a side move")

        Select Case tmpBoard(CurPos.X, CurPos.Y).Color

            Case enPieceColor.PCBlack
                Dim K As Integer

                For K = CurPos.X To NewPos.X Step -1
                    CurPos.X -= 1
                    If CurPos.IsEqualTo(NewPos) And tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        Else
                            ' An empty square passed over is allowed only on row 5, the first step
                            ' from black's starting row 6. So two squares are possible only from
                            ' row 6: (6,2) to (4,2) passes (5,2), but (5,2) to (3,2) fails at
                            ' (4,2).
                            If CurPos.X <> 5 Then
                                Return False
                            End If

                        End If
                    End If
                Next

            Case enPieceColor.PCWhite
                Dim K As Integer

                For K = CurPos.X To NewPos.X
                    CurPos.X += 1
                    If CurPos.IsEqualTo(NewPos) And tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                        Return True
                    Else
                        If Not tmpBoard(CurPos.X, CurPos.Y).IsNull Then
                            Return False
                        Else
                            ' Same rule for white, which moves towards higher X: only row 2,
                            ' reached from starting row 1, may be passed over. (1,4) to (3,4)
                            ' passes (2,4) and succeeds.
                            If CurPos.X <> 2 Then
                                Return False
                            End If

                        End If
                    End If
                Next

        End Select


    End Function

    ''' <summary>
    ''' One step in any direction onto an empty or opposite-colour square. A zero-length move lands
    ''' on the king's own colour and is refused.
    ''' </summary>
    Private Function King_MoveCheck(ByVal CurPos As clsPosition, ByVal NewPos As clsPosition, ByVal tmpBoard(,) As clsPiece) As Boolean

        Log.Write("In King_MoveCheck :")
        ' Only one step in all direction

        If (NewPos.X >= CurPos.X - 1 And NewPos.X <= CurPos.X + 1 And NewPos.Y >= CurPos.Y - 1 And NewPos.Y <= CurPos.Y + 1) Then
            ' first to check the New pos is Empty or not if yes then OK move

            If Not tmpBoard(NewPos.X, NewPos.Y).IsNull Then
                If tmpBoard(NewPos.X, NewPos.Y).Color = tmpBoard(CurPos.X, CurPos.Y).Color Then
                    Return False
                Else
                    Return True
                End If
            End If

            Return True
            ' not checking CastZing Right here as it mate cause problem or may not
        ElseIf NewPos.X = CurPos.X And (NewPos.Y = CurPos.Y + 2 Or NewPos.Y = (CurPos.Y - 2)) Then
            ' Here the Check will for CastZing Rock Right (King Get Castzing Right Only at the Start of the Game)
            ' Neither the king nor that side's rook may have moved, no piece may stand between
            ' them, and the king may not be in check or pass an attacked square (IsValidMove tests
            ' the square it lands on). CommitMove brings the rook over.
            Dim KingColor As enPieceColor = tmpBoard(CurPos.X, CurPos.Y).Color
            Dim RookPos As New clsPosition(CurPos.X, If(NewPos.Y > CurPos.Y, 7, 0))

            If KingColor = enPieceColor.PCBlack Then
                If IsBKingmoved Or If(RookPos.Y = 0, IsBRook1Moved, IsBRook2Moved) Then Return False
            ElseIf KingColor = enPieceColor.PCWhite Then
                If IsWKingmoved Or If(RookPos.Y = 0, IsWRook1Moved, IsWRook2Moved) Then Return False
            Else
                Return False
            End If

            If Not Rook_Movecheck(RookPos, New clsPosition(CurPos), tmpBoard) Then Return False
            If IsKingCheck(tmpBoard, KingColor) Then Return False
            tmpBoard(CurPos.X, (CurPos.Y + NewPos.Y) \ 2).CopyAs(tmpBoard(CurPos.X, CurPos.Y))
            tmpBoard(CurPos.X, CurPos.Y).CopyAs(New clsPiece)
            Return Not IsKingCheck(tmpBoard, KingColor)

        Else

            Return False
        End If

    End Function


#End Region

    Public Sub New()
        Call Initialize()
    End Sub

#Region "-- Public Properties --"

    Public ReadOnly Property ClassVersion() As String
        Get
            Return CON_CLASSVERSION
        End Get
    End Property

    ''' <summary>
    ''' Setting this also pushes the value to every piece on the board.
    ''' </summary>
    Public Property DoLogging() As Boolean
        Get
            Return t_Logging
        End Get
        Set(ByVal Value As Boolean)
            t_Logging = Value
            EnableLogging(t_Logging)
        End Set
    End Property

    Public ReadOnly Property IsPieceSelected() As Boolean
        Get
            Return t_IsSelected
        End Get
    End Property

    Public ReadOnly Property SelectedPiece() As clsPiece
        Get
            Return t_SelectedPiece
        End Get
    End Property

    Public ReadOnly Property SelectedPiecePosition() As clsPosition
        Get
            Return t_SelectedPiecePosition
        End Get
    End Property

    Public ReadOnly Property MoveOf() As enPieceColor

        Get
            Return CurrentMove
        End Get
    End Property

    ''' <summary>
    ''' Returns new objects, so the host cannot change the capture record.
    ''' </summary>
    Public ReadOnly Property CutLog() As clsPiece()
        Get
            Dim tmpiece(31) As clsPiece
            Dim i As Integer
            For i = 0 To 31
                tmpiece(i) = New clsPiece(CutPiece(i))
            Next
            Return tmpiece
        End Get
    End Property

#End Region

#Region "-- Public Functions --"

    Public Sub StartNewGame()
        Call Initialize()
    End Sub

    ''' <summary>
    ''' Initialize resets logging to False, so DoLog has to be applied after it.
    ''' </summary>
    Public Sub StartNewGame(ByVal DoLog As Boolean)
        Call Initialize()
        Me.DoLogging() = DoLog

    End Sub

    ''' <summary>
    ''' Arrays are reference types, so this returns the live board. Changes made by the caller alter
    ''' the game state.
    ''' </summary>
    Public Function ReadBoard() As clsPiece(,)

        Return Board
    End Function

    ''' <summary>
    ''' Writes the chosen type onto the square last stored by CheckPawnPromotion. Null, pawn and
    ''' king are refused and leave the board unchanged.
    ''' </summary>
    Public Function PromotePawn(ByVal PieceType As enPieceType) As Boolean

        If PieceType = enPieceType.PTNull Or PieceType = enPieceType.PTPawn Or PieceType = enPieceType.PTKing Then
            Return False
        Else
            Board(ToPromotePosition.X, ToPromotePosition.Y).Type = PieceType
            Return True
        End If

    End Function

    ''' <summary>
    ''' Two calls make a move. The first selects a piece of the side to move. Calling again on the
    ''' same square deselects it, and calling on any other square attempts the move. True means
    ''' selection, deselection or a committed move.
    ''' </summary>
    Public Function MakeMove(ByVal Pos As clsPosition) As Boolean

        ' This is the Main Gateway Function which will have different paths
        ' of ModuleLevel Functions

        Log.Write("In the GateWay Function with Pos as X::" & Pos.X & " Y::" & Pos.Y)

        ' So First check if There is No Piece at New Position and also no Piece Selected.
        ' then prompt the Invalid Piece .......
        If (ReadPieceonBoard(Pos).IsNull And Not Me.IsPieceSelected) Then
            Log.Write("In Piece is null")
            ' No Piece to Play
            RaiseEvent InvalidMove("No Piece Found at Given Location")
            Return False

        End If

        Log.Write("After Piece Null Check")

        'First to Varify the Values passed by the front End.

        If Me.IsPieceSelected() Then
            ' Check if This same is to deselect .. if it is then reselct it and return true
            Log.Write("In Piece Is Selected")

            ' Deselection needs both the same square and the same piece there.
            If Me.SelectedPiecePosition.IsEqualTo(Pos) AndAlso _
                    Me.SelectedPiece.IsEqualTo(ReadPieceonBoard(Pos)) Then

                Me.UnselectPiece(Pos)
                RaiseEvent PieceDeselected()
                Log.Write("Piece Deselected")
                Return True
            End If
            ' if the piece is selected then there is second attempt made to complete the move
            If Me.IsValidMove(Pos) Then

                Log.Write("It is valid Move")
                ' First to check whether King has moved or not very Imp for early game

                If Not Me.IsWKingmoved Then
                    If ReadPieceonBoard(Me.SelectedPiecePosition).Type = enPieceType.PTKing AndAlso _
                        ReadPieceonBoard(Me.SelectedPiecePosition).Color = enPieceColor.PCWhite Then
                        Me.IsWKingmoved = True
                    End If
                End If
                If Not Me.IsBKingmoved Then

                    If ReadPieceonBoard(Me.SelectedPiecePosition).Type = enPieceType.PTKing AndAlso _
                        ReadPieceonBoard(Me.SelectedPiecePosition).Color = enPieceColor.PCBlack Then
                        Me.IsBKingmoved = True
                    End If
                End If


                ' A move from or onto a rook's corner ends that rook's castling right.
                For Each Corner As clsPosition In New clsPosition() {Me.SelectedPiecePosition, Pos}
                    If Corner.X = 0 And Corner.Y = 0 Then IsWRook1Moved = True
                    If Corner.X = 0 And Corner.Y = 7 Then IsWRook2Moved = True
                    If Corner.X = 7 And Corner.Y = 0 Then IsBRook1Moved = True
                    If Corner.X = 7 And Corner.Y = 7 Then IsBRook2Moved = True
                Next

                '''' First to reset the IsKing Cheched Flag ''
                If (CurrentMove = enPieceColor.PCBlack) Then
                    IsBkingChecked = False
                ElseIf (CurrentMove = enPieceColor.PCWhite) Then
                    IsWKingChecked = False
                End If
                Log.Write("About to commit the move")
                Me.CommitMove(Pos)
                Log.Write("Move committed")
                ' Promotion is checked on the board after the move; the host learns of it through
                ' PawnPromoted.
                Call CheckPawnPromotion()

                ' After CommitMove, CurrentMove is the opponent, so this asks whether the move
                ' just made checks the opponent. Board.Clone is a shallow array copy that shares
                ' the clsPiece objects with Board. IsKingCheck only reads it, and
                ' Piece_Move_Validation works on its own copy.
                If Me.IsKingCheck(CType(Board.Clone, clsPiece(,)), Me.CurrentMove) Then
                    RaiseEvent KingChecked(Me.CurrentMove.ToString)

                    ''''''' Setting the Flag for King Cheched ''''''
                    If (CurrentMove = enPieceColor.PCBlack) Then
                        IsBkingChecked = True
                    ElseIf (CurrentMove = enPieceColor.PCWhite) Then
                        IsWKingChecked = True
                    End If
                End If

                ' Must run after the check flag is set above, because CheckForGameEnd reads that
                ' flag. MoveOf is the side now to move, the one that is mated, so it is reported
                ' as the loser.
                If CheckForGameEnd() Then
                    RaiseEvent GameEnd(MoveOf)
                    Return True
                End If

            Else
                RaiseEvent InvalidMove("You cannot move your Piece there")
                Log.Write("Invalid Move")
                Return False
            End If
        Else
            Log.Write("In Piece is not Selected")
            'Thus is the First attempt for during the move
            'First to check if It Has No Piece Then Raise the invalid move event
            If ReadPieceonBoard(Pos).IsNull Then
                RaiseEvent InvalidMove("No Piece Found at Given Location")
                Return False
            End If


            ' Only pieces of the side to move can be selected.
            If CurrentMove = ReadPieceonBoard(Pos).Color Then

                'This is the first Move Output by which piece is going to move
                Call Me.MakePieceSelected(Pos)
                RaiseEvent PieceSelected()
                Return True

            Else
                RaiseEvent InvalidMove("Attempt to capture Wrong Color Piece")
                Return False
            End If
        End If

        Return True
    End Function

#End Region

End Class
