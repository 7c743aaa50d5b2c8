''' <summary>
''' Piece colours and types, where zero values mark an empty piece.
''' </summary>
Public Enum enPieceColor
    PCNULL = 0
    PCBlack = 1
    PCWhite = 2
End Enum

Public Enum enPieceType
    PTNull = 0
    PTPawn = 1
    PTRook = 2
    PTBishop = 3
    PTKnight = 4
    ''' <summary>
    ''' Validated with queen-style moves, straight or diagonal.
    ''' </summary>
    PTCounselor = 5
    PTKing = 6
End Enum
