Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Connects to IPAddr:Port, then reads on a background thread and raises DataRecieve for each
''' received chunk.
''' </summary>
Public Class clsClient


#Region "Properties"
    Const CON_CLASSVERSION As String = "1.0.20050812"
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
        Set(ByVal Value As Int32)
            Me.t_Port = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Always succeeds; IPAddr and Port are not checked.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Return True
    End Function

    Private myThread As Thread
    Private myclient As TcpClient

    Private recieveData As String
    Private Sub Listener()
        ' The inclusive bound gives 1025 bytes, so longer messages arrive in several chunks.
        Dim bytes(1024) As Byte
        Dim data As String

        data = Nothing

        While True
            Dim i As Integer
            Dim ns As NetworkStream

            Try
                ' GetStream fails when the socket is not connected; the message box is shown and
                ' this thread ends.
                ns = Me.myclient.GetStream()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit While
            End Try

            ' Read blocks until data arrives; 0 means the server closed its side, and a socket
            ' closed by CloseConnection or reset throws. Either way this thread ends.
            Try
                i = ns.Read(bytes, 0, bytes.Length)  'if any data is send from server to client
            Catch ex As Exception
                Exit While
            End Try

            While (i <> 0)                       'if any data is send from server it reads in to byte array.
                data = System.Text.Encoding.ASCII.GetString(bytes, 0, i) ' stored in data string for displaying
                Me.recieveData = data
                ' Raised on the listener thread, not the caller's thread.
                RaiseEvent DataRecieve(data)



                ns.Flush()

                Try
                    i = ns.Read(bytes, 0, bytes.Length)
                Catch ex As Exception
                    Exit While
                End Try
            End While
            Exit While
        End While
    End Sub

#Region "Events"
    Event ClientSetupMessage(ByVal msg As String, ByVal msgNo As Integer)
    Event ClientClosingError(ByVal msg As String, ByVal msgNo As Integer)
    Event ClientSetupError(ByVal msg As String, ByVal msgNo As Integer)
    Event DataRecieve(ByVal Data As String)
    Event ClientClosed()
#End Region

    Function StartClient() As Boolean
        'setup the TCP Connection
        'listen for message from server
        'if message is recieved display it on Form Object
        If ValidateData() Then
            Try
                Me.myclient = New TcpClient
                ' IPAddr must be set first; if it is Nothing, ToString throws and the error is
                ' reported as 10005, the code used for every setup failure.
                Me.myclient.Connect(Me.IPAddr.ToString, Me.Port)
            Catch errSoc As SocketException
                RaiseEvent ClientSetupError("Socket Error :" & vbCrLf & errSoc.Message, 10005)
                Return False
            Catch ex As Exception
                RaiseEvent ClientSetupError(ex.Message, 10005)
                Return False
            End Try

            Try
                myThread = New Thread(AddressOf Listener)
                myThread.Start()
                Return True
            Catch ex As Exception
                RaiseEvent ClientSetupError(ex.Message, 10005)
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Function GetInput() As String
        Return Me.recieveData
    End Function

    Function SendData(ByVal data As String) As Boolean
        Dim sw As StreamWriter
        ' Requires a successful StartClient; before that, myclient is Nothing.
        sw = New StreamWriter(Me.myclient.GetStream())   'stream pointer created to write data
        sw.Write(data)
        sw.Flush()
        Return True
    End Function

    Sub CloseConnection()
        Try
            Me.myclient.Close()
            ' The socket is closed before the thread is aborted; a failure in either step raises
            ' ClientClosingError 10004 instead of ClientClosed.
            Me.myThread.Abort()
            RaiseEvent ClientClosed()
        Catch ex As Exception
            RaiseEvent ClientClosingError(ex.Message, 10004)
        End Try

    End Sub

End Class
