Module ModEnum
    ''' <summary>
    ''' Members keep the default values 0, 1 and 2, so reordering them changes those numbers.
    ''' </summary>
    Public Enum MessageType
        Move
        Board
        Closing
    End Enum
End Module
