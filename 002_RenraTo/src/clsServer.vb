Imports System.IO
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading


''' <summary>
''' Listens on Port on all local IPv4 addresses, accepts clients on a background thread and reports
''' setup, received text and closing through events.
''' </summary>
Public Class clsServer
    Const CON_CLASSVERSION As String = "1.0.20070105"

#Region "Properties"
    ReadOnly Property ClassVersion() As String
        Get
            ClassVersion = CON_CLASSVERSION
        End Get
    End Property
    Private t_IPAddress As IPAddress
    Property IPAddr() As IPAddress
        Get
            Return Me.t_IPAddress
        End Get
        Set(ByVal Value As IPAddress)
            Me.t_IPAddress = Value
        End Set
    End Property

    Private t_Port As Int32
    Property Port() As Int32
        Get
            Return Me.t_Port
        End Get
        Set(ByVal value As Int32)
            Me.t_Port = value
        End Set
    End Property

    Private t_MaxConnectionAllowed As Int32
    Property MaxConnectionAllowed() As Int32
        Get
            Return Me.t_MaxConnectionAllowed
        End Get
        Set(ByVal Value As Int32)
            ' Only values above 1 are stored; 1 or less leaves the previous value in place, which
            ' starts at 0.
            If Value > 1 Then
                Me.t_MaxConnectionAllowed = Value
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' This is an ordinary method, not a constructor, so these defaults apply only when it is
    ''' called.
    ''' </summary>
    Sub NewServer()
        Me.MaxConnectionAllowed = 1
        Me.Port = 80
    End Sub

    Public Event ServerSetupMessage(ByVal msg As String, ByVal msgNo As Integer)

    Public Event ServerClosingError(ByVal msg As String, ByVal msgNo As Integer)

    Public Event ServerSetupError(ByVal msg As String, ByVal msgNo As Integer)

    Public Event DataRecieved(ByVal Data As String)

    Public Event ServerClosed()

    Public Event ClientAccepted()

    Private Function ValidateData() As Boolean
        ' Ports below 1000 are rejected with error 10001; 1000 itself passes.
        If Me.Port < 1000 Then
            RaiseEvent ServerSetupError("Port No must be Greater than 1000", 10001)
            Return False
        End If

        Return True
    End Function

    Private recieveData As String
    Private Sub Listener()

        ' VB array bounds are inclusive, so this holds 1025 bytes; a longer message arrives as
        ' several DataRecieved events.
        Dim bytes(1024) As Byte
        Dim data As String
        Dim totalclientserved As Integer
        totalclientserved = 0
        data = Nothing

        Do While True
            Dim i As Integer

            Try
                ' Blocks until a client connects; SendData and CloseConnection then act on the
                ' most recently accepted client.
                mytcpclient = tcpServer.AcceptTcpClient      'server waits till anyclient request comes
                totalclientserved += 1
                If totalclientserved >= Me.MaxConnectionAllowed Then
                    tcpServer.Stop()
                End If
            Catch ex As Exception
                ' The listener was stopped, after the last allowed client or by CloseConnection.
                Exit Do
            End Try


            RaiseEvent ClientAccepted()
            Dim ns As NetworkStream = mytcpclient.GetStream()


            Try
                RaiseEvent ServerSetupMessage("Reciveing Data from Client", 11006)
                ' Read blocks until data arrives and returns 0 when the client closes its side
                ' (a read error does the same), which ends the inner loop and returns to accepting.
                i = ns.Read(bytes, 0, bytes.Length)
            Catch ex As Exception
                RaiseEvent ServerSetupError(ex.Message, 10004)
                Exit Do
            End Try

            Do While (i <> 0)                     'if any data is send from client it reads in to byte array.
                ' ASCII decoding turns any byte above 127 into "?".
                data = System.Text.Encoding.ASCII.GetString(bytes, 0, i) 'stored in data string for displaying
                ' Only the latest chunk is kept for GetInput; earlier chunks are overwritten, not
                ' appended.
                recieveData = data
                RaiseEvent DataRecieved(data)


                ns.Flush()

                Try
                    RaiseEvent ServerSetupMessage("Reciveing Data from Client", 11006)
                    i = ns.Read(bytes, 0, bytes.Length)
                Catch ex As Exception
                    RaiseEvent ServerSetupError(ex.Message, 10004)
                    i = 0
                End Try

            Loop
            ' The client has gone; its socket is released before the next accept.
            mytcpclient.Close()

        Loop
    End Sub

    Private myThread As Thread
    Private tcpServer As TcpListener
    Private mytcpclient As TcpClient
    Public Function StartServer() As Boolean

        Dim IPAddr As IPAddress
        Dim errSoc As SocketException
        Dim errGen As Exception

        ' start listening at port as set by client
        'begin a new thread which will open a socket and start listening as a server
        RaiseEvent ServerSetupMessage("Validating Data", 11001)
        If ValidateData() Then
            IPAddr = IPAddress.Parse("0.0.0.0")
            tcpServer = New TcpListener(IPAddr, Port)
            RaiseEvent ServerSetupMessage("Collecting Data to Form Hosting", 11002)

            Try
                RaiseEvent ServerSetupMessage("Attempt to Start the Server", 11003)
                ' Binding a port already in use throws SocketException, and its ErrorCode becomes
                ' msgNo.
                tcpServer.Start()
                RaiseEvent ServerSetupMessage("Server Started successfully", 11004)
            Catch errSoc
                RaiseEvent ServerSetupError(errSoc.Message, errSoc.ErrorCode)
                Return False
            Catch errGen
                RaiseEvent ServerSetupError(errGen.Message, 10003)
                Return False
            End Try

            ' Gives mytcpclient an object before any client connects, so CloseConnection has
            ' something to close.
            Me.mytcpclient = New TcpClient
            RaiseEvent ServerSetupMessage("Waiting for Client", 11005)
            ' Listener raises its events on this thread, not on the thread that called
            ' StartServer.
            myThread = New Thread(AddressOf Listener)
            myThread.Start()

            Return True
        Else
            Return False

        End If

    End Function

    Public Function GetInput() As String
        Return Me.recieveData
    End Function

    Public Function SendData(ByVal data As String) As Boolean
        Try
            Dim sw As StreamWriter
            ' StreamWriter writes UTF-8, which matches ASCII only for plain ASCII text.
            sw = New StreamWriter(Me.mytcpclient.GetStream())   'stream pointer created to write data
            sw.Write(data)
            sw.Flush()
            Return True
        Catch ex As Exception
            ' No client, or the connection has dropped: the caller gets False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any exception stops the remaining steps and raises ServerClosingError 10004 instead of
    ''' ServerClosed.
    ''' </summary>
    Public Sub CloseConnection()
        Try
            Me.mytcpclient.Close()
            Me.tcpServer.Stop()
            myThread.Abort()

            RaiseEvent ServerClosed()

        Catch ex As Exception
            RaiseEvent ServerClosingError(ex.Message, 10004)
        End Try
    End Sub

End Class
