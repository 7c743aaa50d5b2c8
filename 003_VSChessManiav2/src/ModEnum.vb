Module ModEnum
    ''' <summary>
    ''' Members keep the default values 0, 1 and 2, so reordering them changes those numbers.
    ''' ClientConnecting is the msgNo clsServer raises while it waits for a client.
    ''' </summary>
    Public Enum enNetworkMessage
        Move
        Board
        Closing
        Connecting
        Disconnecting
        ClientConnecting = 11005
    End Enum
End Module
