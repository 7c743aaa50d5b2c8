Imports VSChessEngine

Public Class EngineTests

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
End Class
