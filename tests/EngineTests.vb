Imports VSChessEngine

''' <summary>
''' Board(X, Y): X is the row (white on 0 and 1), Y the column; both kings stand on column 3.
''' </summary>
Public Class EngineTests

    Public Sub New()
        TestSupport.MakeLogFolder()
    End Sub

    Private Shared Function Play(ByVal engine As clsGameEngine, ByVal fromX As Integer, ByVal fromY As Integer, ByVal toX As Integer, ByVal toY As Integer) As Boolean
        Return engine.MakeMove(New clsPosition(fromX, fromY)) AndAlso engine.MakeMove(New clsPosition(toX, toY))
    End Function

    <Fact>
    Public Sub LegalMoveIsCommittedAndWrongMoveRefused()
        Dim engine As New clsGameEngine
        Dim moves As New List(Of String)
        AddHandler engine.MoveCommited, Sub(m) moves.Add(m)

        Assert.True(Play(engine, 1, 4, 3, 4))
        Assert.Equal("14-34", moves.Single())
        Assert.Equal(enPieceType.PTPawn, engine.ReadBoard()(3, 4).Type)
        Assert.Equal(enPieceColor.PCBlack, engine.MoveOf)

        Assert.False(Play(engine, 6, 4, 3, 4))
        Assert.Equal(enPieceType.PTPawn, engine.ReadBoard()(6, 4).Type)
        Assert.Equal(enPieceColor.PCBlack, engine.MoveOf)
    End Sub

    <Fact>
    Public Sub RefusesWrongSideBlockedPathOwnTargetAndExposedKing()
        Dim engine As New clsGameEngine
        Dim messages As New List(Of String)
        AddHandler engine.InvalidMove, Sub(m) messages.Add(m)

        Assert.False(engine.MakeMove(New clsPosition(6, 0)))
        Assert.Equal("Attempt to capture Wrong Color Piece", messages.Last())
        Assert.False(engine.MakeMove(New clsPosition(4, 4)))
        Assert.Equal("No Piece Found at Given Location", messages.Last())

        ' Bishop behind its own pawn.
        Assert.False(Play(engine, 0, 2, 2, 4))
        Assert.Equal("You cannot move your Piece there", messages.Last())
        Assert.True(engine.MakeMove(New clsPosition(0, 2)))

        ' Knight onto its own pawn.
        Assert.False(Play(engine, 0, 1, 1, 3))
        Assert.Contains("Same Color Piece at other end", messages)
        Assert.True(engine.MakeMove(New clsPosition(0, 1)))

        ' A knight in front of the king, pinned by a black rook on the same column.
        Dim board As clsPiece(,) = engine.ReadBoard()
        board(1, 3).Type = enPieceType.PTKnight
        board(4, 3).Color = enPieceColor.PCBlack
        board(4, 3).Type = enPieceType.PTRook
        Assert.False(Play(engine, 1, 3, 3, 2))
        Assert.Contains("This move will make your King Checked", messages)
        Assert.Equal(enPieceType.PTKnight, board(1, 3).Type)
        Assert.Equal(enPieceColor.PCWhite, engine.MoveOf)
    End Sub

    <Fact>
    Public Sub CastlingNeedsAClearSafePathAndUnmovedPiecesAndBringsTheRook()
        Dim engine As New clsGameEngine
        Dim board As clsPiece(,) = engine.ReadBoard()

        ' The counselor stands between king and rook; two rows forward is no castling either.
        Assert.False(Play(engine, 0, 3, 0, 5))
        Assert.True(engine.MakeMove(New clsPosition(0, 3)))
        board(1, 3).CopyAs(New clsPiece)
        Assert.False(Play(engine, 0, 3, 2, 3))
        Assert.True(engine.MakeMove(New clsPosition(0, 3)))

        ' A black rook on column 2 attacks the square the king would pass.
        board(0, 1).CopyAs(New clsPiece)
        board(0, 2).CopyAs(New clsPiece)
        board(1, 2).CopyAs(New clsPiece)
        board(4, 2).Color = enPieceColor.PCBlack
        board(4, 2).Type = enPieceType.PTRook
        Assert.False(Play(engine, 0, 3, 0, 1))
        Assert.True(engine.MakeMove(New clsPosition(0, 3)))

        board(4, 2).CopyAs(New clsPiece)
        Assert.True(Play(engine, 0, 3, 0, 1))
        Assert.True(board(0, 1).IsEqualTo(enPieceColor.PCWhite, enPieceType.PTKing))
        Assert.True(board(0, 2).IsEqualTo(enPieceColor.PCWhite, enPieceType.PTRook))
        Assert.True(board(0, 0).IsNull)

        ' Black's rook goes out and back; its king may no longer castle on that side.
        board(7, 4).CopyAs(New clsPiece)
        board(7, 5).CopyAs(New clsPiece)
        board(7, 6).CopyAs(New clsPiece)
        Assert.True(Play(engine, 7, 7, 7, 6))
        Assert.True(Play(engine, 1, 0, 2, 0))
        Assert.True(Play(engine, 7, 6, 7, 7))
        Assert.True(Play(engine, 2, 0, 3, 0))
        Assert.False(Play(engine, 7, 3, 7, 5))
    End Sub

    <Fact>
    Public Sub CaptureIsLoggedAndReported()
        Dim engine As New clsGameEngine
        Dim cut As New List(Of String)
        AddHandler engine.PieceCut, Sub(p) cut.Add(p.Color.ToString & " " & p.Type.ToString)
        Dim order As New List(Of String)
        AddHandler engine.MoveCommited, Sub(m) order.Add("move")
        AddHandler engine.PieceCut, Sub(p) order.Add("cut")

        Assert.True(Play(engine, 1, 5, 3, 5))
        Assert.True(Play(engine, 6, 4, 4, 4))
        order.Clear()
        Assert.True(Play(engine, 3, 5, 4, 4))

        ' The capture is reported after the move, so its sound is not cut off by the move's.
        Assert.Equal({"move", "cut"}, order)
        Assert.Equal("PCBlack PTPawn", cut.Single())
        Assert.True(engine.CutLog(0).IsEqualTo(enPieceColor.PCBlack, enPieceType.PTPawn))
        Assert.True(engine.CutLog(1).IsNull)
        Assert.True(engine.ReadBoard()(4, 4).IsEqualTo(enPieceColor.PCWhite, enPieceType.PTPawn))
        Assert.True(engine.ReadBoard()(3, 5).IsNull)
    End Sub

    ''' <summary>
    ''' f3, e5, then White's given move, then Qh4 checks White; events records checks and game ends.
    ''' </summary>
    Private Shared Function QueenCheckAfter(ByVal fromX As Integer, ByVal fromY As Integer, ByVal toX As Integer, ByVal toY As Integer, ByVal events As List(Of String)) As clsGameEngine
        Dim engine As New clsGameEngine
        AddHandler engine.KingChecked, Sub(c) events.Add("check " & c)
        AddHandler engine.GameEnd, Sub(l) events.Add("end " & l.ToString)
        Assert.True(Play(engine, 1, 2, 2, 2))
        Assert.True(Play(engine, 6, 3, 4, 3))
        Assert.True(Play(engine, fromX, fromY, toX, toY))
        Assert.True(Play(engine, 7, 4, 3, 0))
        Return engine
    End Function

    <Fact>
    Public Sub CheckEndsTheGameOnlyWhenNothingEscapes()
        ' Fool's mate: after g4 nothing can block Qh4 or take the queen.
        Dim events As New List(Of String)
        QueenCheckAfter(1, 1, 3, 1, events)
        Assert.Equal({"check PCWhite", "end PCWhite"}, events)

        ' After d3 instead, g3 still blocks the same check, so the game goes on.
        events.Clear()
        Dim engine As clsGameEngine = QueenCheckAfter(1, 4, 2, 4, events)
        Assert.Equal({"check PCWhite"}, events)
        Assert.True(Play(engine, 1, 1, 2, 1))
    End Sub
End Class
