Public Class clsPosition
#Region "Variables"
    Private t_x As Integer
    Private t_y As Integer
#End Region

#Region "Consts"
    Private Const CON_CLASSVERSION As String = "1.0.20050709"
#End Region

#Region "Properties"
    Public ReadOnly Property ClassVersion() As String
        Get
            Return CON_CLASSVERSION
        End Get
    End Property


    'Sets/Returns x position on chess board
    Property X() As Integer
        Get
            Return t_x
        End Get
        Set(ByVal Value As Integer)
            ' Values are clamped into 0..7 rather than rejected. For example, 9 is stored as 7 and
            ' -2 as 0.
            If Value < 0 Then
                Value = 0
            End If
            If Value > 7 Then
                Value = 7
            End If
            t_x = Value
        End Set
    End Property

    'Sets/Returns y position on chess board
    Property Y() As Integer
        Get
            Return t_y
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then
                Value = 0
            End If
            If Value > 7 Then
                Value = 7
            End If
            t_y = Value
        End Set
    End Property
#End Region

#Region "Methods"
    'Compare myposition with passed position.  
    'Returns Enabled if x & y are both the same
    Public Function IsEqualTo(ByVal Pos As clsPosition) As Boolean
        ' Pos must not be Nothing. Both coordinates must match.
        If t_x = Pos.X And t_y = Pos.Y Then
            Return True
        Else
            Return False
        End If
    End Function

    'Makes x & y's value the same as the passed postion
    Public Sub CopyAs(ByVal Pos As clsPosition)
        Me.X = Pos.X
        Me.Y = Pos.Y
    End Sub

    'Retrieves the numeric equalivent of the indicated character value
    Private Function GetNumericPos(ByVal Pos As Char) As Integer

        ' Letters are matched without regard to case, so "C" and "c" both give 2.
        Pos = LCase(Pos)
        Select Case Pos
            Case Is = "a"
                Return 0
            Case Is = "b"
                Return 1
            Case Is = "c"
                Return 2
            Case Is = "d"
                Return 3
            Case Is = "e"
                Return 4
            Case Is = "f"
                Return 5
            Case Is = "g"
                Return 6
            Case Is = "h"
                Return 7
        End Select
        ' Any character outside a to h gives 0, the same as "a".
        Return 0

    End Function

#End Region

#Region "Constructors"
    'Create a default Postion
    Public Sub New()
        t_x = 0
        t_y = 0
    End Sub

    'Create a starting posistion from two integer happings
    Public Sub New(ByVal xPos As Integer, ByVal yPos As Integer)
        ' These are the same bounds as the X and Y setters, since this constructor writes the
        ' fields directly.
        If xPos < 0 Then
            xPos = 0
        End If
        If xPos > 7 Then
            xPos = 7
        End If
        If yPos < 0 Then
            yPos = 0
        End If
        If yPos > 7 Then
            yPos = 7
        End If

        t_x = xPos
        t_y = yPos
    End Sub

    'Create a starting postion from two character happings
    Public Sub New(ByVal xPos As Char, ByVal yPos As Char)
        ' No clamping is needed here, because GetNumericPos only returns 0..7.
        t_x = GetNumericPos(xPos)
        t_y = GetNumericPos(yPos)
    End Sub

    'Create a starting postion from an existing Postion
    Public Sub New(ByVal Makeas As clsPosition)
        ' The values come from another position's properties, so they are already within 0..7.
        t_x = Makeas.X
        t_y = Makeas.Y
    End Sub

#End Region
End Class
