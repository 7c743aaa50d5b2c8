Imports RenraTo

Public Class clsPiece

#Region "Constants & Fields"
    Private Const CON_CLASSVERSION As String = "1.0.20050709"

    Private t_Color As enPieceColor
    Private t_Type As enPieceType
    Private Log As clsLog
    Private t_Dologging As Boolean
#End Region

#Region "Properties"
    'Returns Classes version information.
    Public ReadOnly Property ClassVersion() As String
        Get
            Return CON_CLASSVERSION
        End Get
    End Property

    'Sets/Returns the TypeOf Piece of this piece.
    Public Property Type() As enPieceType
        Get
            Return t_Type
        End Get
        Set(ByVal Value As enPieceType)
            t_Type = Value
        End Set
    End Property

    'Sets/Returns the Color of this piece.
    Public Property Color() As enPieceColor
        Get
            Return t_Color
        End Get
        Set(ByVal Value As enPieceColor)
            t_Color = Value
        End Set
    End Property

    'Sets/Returns the Enable/Disable logging.
    Public Property DoLogging() As Boolean
        Get
            Return t_Dologging
        End Get
        Set(ByVal Value As Boolean)
            t_Dologging = Value
            ' The setter also pushes the flag to Log, so Log must already exist. Every constructor
            ' calls Initialize first, which creates it.
            Log.DoLogging = t_Dologging
        End Set
    End Property
#End Region

#Region "Methods"
    'Declare all the stuff that this class will use on startup
    Private Sub Initialize()
        ' Logging starts off on every new piece, including one built from another piece. Only
        ' CopyAs carries DoLogging over.
        t_Dologging = False
        Log = New clsLog("Piece_Class", ClassVersion)
        Log.AddDateTimeStamp = True
        Log.DoLogging = t_Dologging
    End Sub

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MoveRook(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean
        ' Exactly one coordinate may change, so a move to the same square fails.
        If (curPos.X = newPos.X And Not curPos.Y = newPos.Y) Or (curPos.Y = newPos.Y And Not curPos.X = newPos.X) Then
            Return True
        Else
            Return False
        End If
    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MoveBishop(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean
        ' Diagonal when both distances match. For example, (2,3) to (5,6) gives 3 and 3.
        If Math.Abs(curPos.X - newPos.X) = Math.Abs(curPos.Y - newPos.Y) Then
            Return True
        Else
            Return False
        End If
    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MoveKnight(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean

        ' These are the eight knight offsets, two along one axis and one along the other. From
        ' (0,0) only (2,1) and (1,2) can match, because positions are clamped to 0..7.
        If (newPos.X = curPos.X + 2 And newPos.Y = curPos.Y + 1) Then Return True
        If (newPos.X = curPos.X + 1 And newPos.Y = curPos.Y + 2) Then Return True
        If (newPos.X = curPos.X - 2 And newPos.Y = curPos.Y - 1) Then Return True
        If (newPos.X = curPos.X - 1 And newPos.Y = curPos.Y - 2) Then Return True
        If (newPos.X = curPos.X + 2 And newPos.Y = curPos.Y - 1) Then Return True
        If (newPos.X = curPos.X + 1 And newPos.Y = curPos.Y - 2) Then Return True
        If (newPos.X = curPos.X - 2 And newPos.Y = curPos.Y + 1) Then Return True
        If (newPos.X = curPos.X - 1 And newPos.Y = curPos.Y + 2) Then Return True

        Return False

    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MovePawn(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean

        ' White moves toward larger X and black toward smaller X. The two-step move is only
        ' allowed from X = 1 for white and X = 6 for black. A PCNULL colour matches no Case, so
        ' the function returns the Boolean default, False.
        Select Case Color
            Case enPieceColor.PCWhite

                If newPos.X = 0 Then Return False
                'X's must be 1 ahead of X
                'Y's must be equal, 1  or 2 ahead of Y (To make a move you are allowed to capture)
                If (newPos.X = curPos.X + 1 And newPos.Y = curPos.Y) Or _
                   (newPos.X = curPos.X + 1 And (newPos.Y = curPos.Y + 1 Or newPos.Y = curPos.Y - 1)) Then Return True

                'if the X is twice as ahead of X
                'Y's sould be equal to Y
                'X must be equal to 1 (can only be this X on the first move)
                If newPos.X = curPos.X + 2 And curPos.X = 1 And newPos.Y = curPos.Y Then Return True
                Return False

            Case enPieceColor.PCBlack

                If newPos.X = 7 Then Return False
                'X's must be 1 behind of X
                'Y's must be equal, 1  or 2 behind of Y (To make a move you are allowed to capture)
                If (newPos.X = curPos.X - 1 And newPos.Y = curPos.Y) Or _
                   (newPos.X = curPos.X - 1 And (newPos.Y = curPos.Y + 1 Or newPos.Y = curPos.Y - 1)) Then Return True

                'if the X is twice as behind of X
                'Y's sould be equal to Y
                'X must be equal to 6 (can only be this X on the first move)
                If newPos.X = curPos.X - 2 And curPos.X = 6 And newPos.Y = curPos.Y Then Return True

                Return False

        End Select

    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MoveQueen(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean

        ' Rook test first, then bishop test. The queen accepts either.
        If (curPos.X = newPos.X And Not curPos.Y = newPos.Y) Or (curPos.Y = newPos.Y And Not curPos.X = newPos.X) Then
            Return True
        End If

        If Math.Abs(curPos.X - newPos.X) = Math.Abs(curPos.Y - newPos.Y) Then
            Return True
        End If

        Return False

    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    Private Function MoveKing(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean

        'Check first class king movement
        If newPos.X >= curPos.X - 1 And newPos.X <= curPos.X + 1 And newPos.Y >= curPos.Y - 1 And newPos.Y <= curPos.Y + 1 Then
            Return True
        End If

        'Check Castling
        If (curPos.X = newPos.X) Then
            ' Any move of exactly two along Y (the row) on an unchanged X passes here. Colour,
            ' rank and other pieces are not checked.
            If curPos.Y + 2 = newPos.Y Then
                Return True
            ElseIf newPos.Y = curPos.Y - 2 Then
                Return True
            End If
        End If

        Return False

    End Function

    'Copies the contents of passed piece into current piece
    Public Sub CopyAs(ByVal piece As clsPiece)
        ' These assignments go through the properties, so the DoLogging setter also updates Log.
        Color = piece.Color
        Type = piece.Type
        DoLogging = piece.DoLogging
    End Sub

    'Returnrs Enable if this piece is not occupied
    Public Function IsNull() As Boolean
        ' Both values must be null. A piece with a colour but PTNull type is not null.
        If t_Color = enPieceColor.PCNULL And t_Type = enPieceType.PTNull Then
            Return True
        Else
            Return False
        End If
    End Function

    'Returns enabled if this piece is Equal To passed piece
    Public Function IsEqualTo(ByVal Piece As clsPiece) As Boolean
        ' Piece must not be Nothing, or reading its Color throws.
        If t_Color = Piece.Color And t_Type = Piece.Type Then
            Return True
        Else
            Return False
        End If
    End Function

    'Returns enabled if this piece has the specified color & type
    Public Function IsEqualTo(ByVal color As enPieceColor, ByVal type As enPieceType) As Boolean
        If t_Color = color And t_Type = type Then
            Return True
        Else
            Return False
        End If
    End Function
    'Returns enabled if this piece has the specified color & type
    Public Function IsEqualTo(ByVal type As enPieceType, ByVal color As enPieceColor) As Boolean
        ' Same test as the overload above with the arguments swapped, so callers may pass either
        ' order.
        If t_Color = color And t_Type = type Then
            Return True
        Else
            Return False
        End If
    End Function

    'Returns Enabled if the move is validated for the indicated type of piece
    'Different pieces move differently.
    Public Function Move_Validator(ByVal curPos As clsPosition, ByVal newPos As clsPosition) As Boolean

        ' Log.Write is called on every check, before the type dispatch.
        Log.Write("In Move Validator")

        ' A Type value outside the enum matches no Case, and the function returns the Boolean
        ' default, False.
        Select Case Type
            Case enPieceType.PTBishop
                Return MoveBishop(curPos, newPos)
            Case enPieceType.PTCounselor
                Return MoveQueen(curPos, newPos)
            Case enPieceType.PTKing
                Return MoveKing(curPos, newPos)
            Case enPieceType.PTKnight
                Return MoveKnight(curPos, newPos)
            Case enPieceType.PTNull
                Return False
            Case enPieceType.PTPawn
                Return MovePawn(curPos, newPos)
            Case enPieceType.PTRook
                Return MoveRook(curPos, newPos)
        End Select

    End Function

#End Region

#Region "Constructors"
    'Constructor to start an initial piece
    Public Sub New()
        t_Color = enPieceColor.PCNULL
        t_Type = enPieceType.PTNull
        Initialize()
    End Sub

    'Constructor to pass in a color & type of piece
    Public Sub New(ByVal MyColor As enPieceColor, ByVal MyType As enPieceType)
        t_Color = MyColor
        t_Type = MyType
        Initialize()
    End Sub
    ''' <summary>
    ''' Same as the constructor above with the arguments swapped.
    ''' </summary>
    Public Sub New(ByVal MyType As enPieceType, ByVal MyColor As enPieceColor)
        t_Color = MyColor
        t_Type = MyType
        Initialize()
    End Sub
    'Constructor to initialize class starting with the indicated piece.
    Public Sub New(ByVal Piece As clsPiece)
        ' Only colour and type are taken from Piece. Logging is reset by Initialize.
        t_Color = Piece.Color()
        t_Type = Piece.Type
        Initialize()
    End Sub

#End Region
End Class
