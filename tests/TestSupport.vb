Module TestSupport

    ''' <summary>
    ''' clsLog writes to BaseDirectory + "DebugLog\"; under the test host BaseDirectory has no
    ''' trailing separator, so the folder is made from the same expression.
    ''' </summary>
    Public Sub MakeLogFolder()
        IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory + "DebugLog")
    End Sub
End Module
