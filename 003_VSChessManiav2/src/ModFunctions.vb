' Looks up the chess engine's version and tells a web portal when this player goes online or
' offline, using settings that ModMain.Main prepares. DeclareParameters builds a temporary engine
' only to copy its ClassVersion into the shared ChessVersion. MakeMeOnline and MakeMeOffline each
' call DeclareParameters, then send one GET to OnlineLink or OfflineLink with HTTPReferrer as user
' agent. Main must run first so that those links, AppConfig and HTTPReferrer are set.
Option Strict On
Option Explicit On 

Module ModFunctions

    Private tmpboard As VSChessEngine.clsGameEngine
    Public ChessVersion As String

    Public Sub DeclareParameters()
        tmpboard = New VSChessEngine.clsGameEngine()
        ChessVersion = tmpboard.ClassVersion
        tmpboard = Nothing
    End Sub

    ''' <summary>
    ''' Maps a lowercase file letter to a zero-based column, so "e" gives 4. Any other input,
    ''' including "E" or an empty string, returns 0, the same as "a".
    ''' </summary>
    Public Function ConvertStringtoInt(ByVal param As String) As Integer
        Select Case param
            Case "a"
                Return 0
            Case "b"
                Return 1
            Case "c"
                Return 2
            Case "d"
                Return 3
            Case "e"
                Return 4
            Case "f"
                Return 5
            Case "g"
                Return 6
            Case "h"
                Return 7
            Case Else
                Return 0
        End Select

    End Function

    Public Sub MakeMeOnline(ByVal Name As String)
        Dim strResponse As String
        Dim requestMessage As System.Net.HttpWebRequest
        Dim responseMessage As System.Net.HttpWebResponse
        Dim objStrmReader As System.IO.StreamReader
        Dim objResStream As System.IO.Stream
        Try
            DeclareParameters()
            Dim weblink As String
            ' Only Name is escaped, so "Ann B" is sent as "Ann%20B". The version and the
            ' Settings/Port value are appended unchanged.
            weblink = OnlineLink & "?name=" & Uri.EscapeDataString(Name) & "&chessversion=" & ChessVersion & "&port=" & AppConfig.GetValue("Settings", "Port")
            requestMessage = CType(System.Net.HttpWebRequest.Create(weblink), System.Net.HttpWebRequest)
            requestMessage.UserAgent = HTTPReferrer
            responseMessage = CType(requestMessage.GetResponse(), System.Net.HttpWebResponse)
            objResStream = responseMessage.GetResponseStream()
            objStrmReader = New System.IO.StreamReader(objResStream)
            strResponse = objStrmReader.ReadToEnd()
        Catch ex As Exception
            ' Any failure in building, sending or reading the request ends here with one generic
            ' message, and no exception leaves the method.
            MsgBox("Some error has occur when trying to set Network Game.")
        Finally
            ' Runs whether or not the read succeeded. If GetResponse threw, responseMessage is
            ' Nothing and nothing is closed.
            If Not responseMessage Is Nothing Then responseMessage.Close()
        End Try

    End Sub

    Public Sub MakeMeOffline(ByVal Name As String)
        Try
            DeclareParameters()
            Dim weblink As String
            ' Going offline sends only the escaped name, with no version or port.
            weblink = OfflineLink & "?name=" & Uri.EscapeDataString(Name)
            Dim requestMessage As System.Net.HttpWebRequest
            requestMessage = CType(System.Net.HttpWebRequest.Create(weblink), System.Net.HttpWebRequest)
            requestMessage.UserAgent = HTTPReferrer
            Dim responseMessage As System.Net.HttpWebResponse
            responseMessage = CType(requestMessage.GetResponse(), System.Net.HttpWebResponse)
            ' The body is never read; the response is closed as soon as it arrives.
            responseMessage.Close()
        Catch
            MsgBox("Fail to log you out of network. Please email us on support@chessportal.example")
        End Try
    End Sub

End Module
