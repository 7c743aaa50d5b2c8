' Appends one-line diagnostic entries to a text log file, tagging each with the caller class name
' and version given at construction. The constructors pick a default file under the application's
' base directory, and the properties can then change the path, switch logging off or add a
' timestamp. Each Write opens the file for appending, writes one line and closes it, so no handle
' is held between calls. Errors are reported through the events, except a failed open, which shows
' a message box.
Option Strict On

Public Class clsLog


    Const CON_CLASSVERSION As String = "1.0.20050707"
#Region "Properties"
    ReadOnly Property ClassVersion() As String
        Get
            Return CON_CLASSVERSION
        End Get
    End Property

    Private tmp_CallerClass As String
    ReadOnly Property CallerClass() As String
        Get
            Return Me.tmp_CallerClass
        End Get
    End Property

    Private tmp_CallerClassVersion As String
    ReadOnly Property CallerClassVersion() As String
        Get
            Return Me.tmp_CallerClassVersion
        End Get
    End Property

    Private tmp_LogFilePath As String
    Property LogFilePath() As String
        Get
            Return tmp_LogFilePath
        End Get
        Set(ByVal Value As String)
            Dim newStr As String
            Dim arr As String()


            newStr = Value

            ' A value with no dot, such as "log", splits into one part and is rejected, keeping
            ' the previous path; "run.log" gives two parts and is stored.
            arr = newStr.Split("."c)

            If arr.Length < 2 Then
                RaiseEvent WrongPropertyValue("LogFilePath", "Invalid File Name")
            Else
                tmp_LogFilePath = Value
            End If
        End Set
    End Property

    Private tmp_DoLogging As Boolean
    Property DoLogging() As Boolean
        Get
            Return tmp_DoLogging
        End Get
        Set(ByVal Value As Boolean)
            tmp_DoLogging = Value
        End Set
    End Property

    Private tmp_AddDateTimeStamp As Boolean
    Property AddDateTimeStamp() As Boolean
        Get
            Return tmp_AddDateTimeStamp
        End Get
        Set(ByVal Value As Boolean)
            tmp_AddDateTimeStamp = Value
        End Set
    End Property
#End Region

#Region "Events"
    Event WrongPropertyValue(ByVal PropertyName As String, ByVal Message As String)
    Event UnknownException(ByVal Caller As String, ByVal Message As String)
#End Region

#Region "New Function"
    Sub New()
        Me.tmp_LogFilePath = System.AppDomain.CurrentDomain.BaseDirectory + "DebugLog\DebugComments.Log"
        Me.tmp_DoLogging = True

        Me.tmp_CallerClass = "Unknown"
        Me.tmp_CallerClassVersion = "Unknown"
    End Sub

    Sub New(ByVal sCallerClass As String, ByVal sCallerClassVersion As String)
        Me.tmp_CallerClass = sCallerClass
        Me.tmp_CallerClassVersion = sCallerClassVersion

        Me.tmp_DoLogging = True

        ' A caller named "clsX" logs to DebugLog\clsX.Log, so each caller class gets its own file.
        Me.tmp_LogFilePath = System.AppDomain.CurrentDomain.BaseDirectory + "DebugLog\" + Me.tmp_CallerClass + ".Log"
    End Sub
#End Region

    Sub Write(ByVal sComment As String)
        Dim PreCommentStr As String

        If Me.DoLogging = True Then
            ' With caller "clsX" and version "1.0", an unstamped comment "hi" becomes " : clsX (
            ' 1.0 ) hi"; the stamped form puts the current date and time first and an extra " : "
            ' before the comment.
            PreCommentStr = " : " + Me.tmp_CallerClass + " ( " + Me.tmp_CallerClassVersion + " ) "

            Dim fs As System.IO.FileStream
            Dim sr As System.IO.StreamWriter

            Try
                fs = New System.IO.FileStream(Me.tmp_LogFilePath, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                sr = New System.IO.StreamWriter(fs)
            Catch ex As Exception
                MsgBox("Unable to open the Log File")
                ' The entry is dropped and no event is raised.
                Exit Sub
            End Try

            Try
                If tmp_AddDateTimeStamp = True Then
                    sr.WriteLine(Now & PreCommentStr + " : " + sComment)
                Else
                    sr.WriteLine(PreCommentStr + sComment)
                End If
            Catch exGeneral As Exception
                RaiseEvent UnknownException("Write", "An Unknwon Error has occur during Write Operation")
            End Try

            ' Reached after a write error too, so the file is released either way.
            sr.Close()
            fs.Close()
        End If
    End Sub
End Class
