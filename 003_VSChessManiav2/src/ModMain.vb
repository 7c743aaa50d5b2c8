''' <summary>
''' Entry point that prepares shared state and then runs the main form. Main creates the config
''' object and message form and records the startup path. It builds the user-agent string and loads
''' config.xml beside the executable, creating a blank one if it is missing. It then derives the
''' online and offline URLs from BaseURL, which the config may override. If auto-update is enabled,
''' it starts VersionCheck on a background thread before entering the form's message loop. The
''' public fields are read elsewhere, for example by ModFunctions, so the order of steps in Main
''' matters.
''' </summary>
Module ModMain
    ' PlayerWhite contains Name of Player which is something other than local (network).
    Public PlayerWhite As String
    Public PlayerBlack As String
    ' frm has Object of Main Form
    Public frm As frmMain
    Public RemoveMessageBox As Boolean = True
    ''' <summary>
    ''' Default portal root. Main can replace it before the links are built, so it needs a trailing
    ''' slash: file names are appended to it directly.
    ''' </summary>
    Public BaseURL As String = "http://games.chessportal.example/chessv2/"
    Public AppConfig As RenraTo.clsXML
    Public frmMsg As frmMessage
    Public OnlineLink As String
    Public OfflineLink As String
    Public HTTPReferrer As String
    ''' <summary>
    ''' Created only when AutoUpdateEnable is "1". VersionCheck clears it when it finishes.
    ''' </summary>
    Dim AutoThread As System.Threading.Thread
    Public MyPath As String

    <STAThread()> _
    Public Sub Main()
        AppConfig = New RenraTo.clsXML()
        frmMsg = New frmMessage
        MyPath = System.Windows.Forms.Application.StartupPath
        ' Sent as UserAgent on every portal and version request. It combines the product version,
        ' the OS version and the runtime version.
        HTTPReferrer = "VS ChessMania V" & System.Windows.Forms.Application.ProductVersion & "( " & System.Environment.OSVersion.ToString() & _
                " with .Net Version " & System.Environment.Version.ToString() & " )"

        ModFunctions.DeclareParameters()

        AppConfig.ConfigurationFor = "Vs ChessMania"
        AppConfig.ConfigurationFile = MyPath & "\config.xml"
        ' A missing config file is replaced with a blank one. If that fails, Main returns before
        ' any form opens.
        If System.IO.File.Exists(AppConfig.ConfigurationFile) = False Then
            If AppConfig.CreateBlankConfigurationFile() = False Then
                MsgBox("Unable to read or create new Configuration file. Check Configuration file or permission to application before you can play game.")
                Exit Sub
            End If
        End If

        ' Settings/BaseURL, when present, points the game at another web portal.
        Dim ConfiguredURL As String = AppConfig.GetValue("Settings", "BaseURL")
        ' Any value other than the literal "FALSE" replaces the default root. The two links below
        ' are built after this, so they pick up the override.
        If ConfiguredURL <> "FALSE" Then BaseURL = ConfiguredURL
        OnlineLink = ModMain.BaseURL & "makeonline.php"
        OfflineLink = ModMain.BaseURL & "makeoffline.php"

        Try
            Dim tmp As String
            tmp = AppConfig.GetValue("Settings", "AutoUpdateEnable")
            ' Only the exact string "1" enables the check. Any error here is swallowed, and the
            ' game starts anyway.
            If tmp = "1" Then
                AutoThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf VersionCheck))
                AutoThread.Start()
            End If
        Catch

        End Try

        frm = New frmMain()
        frm.Focus()
        ' Blocks until frm closes.
        System.Windows.Forms.Application.Run(frm)
    End Sub

    Public Sub EndApplication()
        End
    End Sub

    ''' <summary>
    ''' Downloads BaseURL &amp; "VERSION" and compares it part by part with the local
    ''' ProductVersion. It is silent when the local version is the same or newer.
    ''' </summary>
    Private Sub VersionCheck()
        Try
            Dim weblink As String
            weblink = BaseURL & "VERSION"
            Dim response As System.Net.HttpWebResponse
            Dim resStream As System.IO.Stream
            Dim request As System.Net.HttpWebRequest
            request = CType(System.Net.HttpWebRequest.Create(weblink), System.Net.HttpWebRequest)
            request.UserAgent = HTTPReferrer
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            resStream = response.GetResponseStream()
            Dim strReader As System.IO.StreamReader
            strReader = New System.IO.StreamReader(resStream)
            Dim strOnlineVersion As String
            strOnlineVersion = ""
            ' Keeps only the last line of the response. An empty response leaves "", which fails
            ' the three-part test below.
            Do While (strReader.Peek > -1)
                strOnlineVersion = strReader.ReadLine()
            Loop
            Dim strVersion As String
            Dim OnlineParts() As String
            Dim VersionCheckReturn As Integer = 0
            OnlineParts = Split(strOnlineVersion, ".")
            ' Only an online version with exactly three dot-separated parts, such as "2.1.10", is
            ' compared. Anything else yields 0, "Unable to detect". Only the first three local
            ' parts are used.
            If OnlineParts.GetLength(0) = 3 Then
                strVersion = System.Windows.Forms.Application.ProductVersion
                Dim LocalParts() As String
                LocalParts = Split(strVersion, ".")
                ' Equality is tested on the text, order with Val. For local 2.1.3 against online
                ' 2.1.10, the first two parts match and 3 < 10, giving -1 and the new-version
                ' message. For local 2.2.0 against 2.1.9, 2 > 1 gives 1, and nothing is shown.
                If LocalParts(0) = OnlineParts(0) Then
                    If LocalParts(1) = OnlineParts(1) Then
                        If Val(LocalParts(2)) >= Val(OnlineParts(2)) Then
                            VersionCheckReturn = 1
                        Else
                            VersionCheckReturn = -1
                        End If
                    ElseIf Val(LocalParts(1)) > Val(OnlineParts(1)) Then
                        VersionCheckReturn = 1
                    Else
                        VersionCheckReturn = -1
                    End If
                ElseIf Val(LocalParts(0)) > Val(OnlineParts(0)) Then
                    VersionCheckReturn = 1
                Else
                    VersionCheckReturn = -1
                End If
            Else
                VersionCheckReturn = 0
            End If
            If VersionCheckReturn <> 1 Then
                If VersionCheckReturn = 0 Then
                    MsgBox("Unable to detect online version")
                ElseIf VersionCheckReturn = -1 Then
                    MsgBox("A New Version is available for download")
                End If
            End If
            strReader.Close()
            response.Close()
        Catch ex As Exception

        Finally
            ' Runs on success or failure, ending this background thread and clearing the shared
            ' field.
            AutoThread.Abort()
            AutoThread = Nothing
        End Try
    End Sub
End Module
