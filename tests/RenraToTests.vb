Imports RenraTo

Public Class RenraToTests

    Public Sub New()
        TestSupport.MakeLogFolder()
    End Sub

    ''' <summary>
    ''' A GUID in the name gives each call its own file in the temp folder, so runs never share
    ''' state.
    ''' </summary>
    Private Shared Function TempFile(ByVal name As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "vschess-" & Guid.NewGuid().ToString("N") & "-" & name)
    End Function

    <Fact>
    Public Sub XmlSettingIsWrittenReadAndReplaced()
        Dim config As New clsXML
        Dim missing As Integer = 0
        AddHandler config.FileNotFound, Sub() missing += 1
        config.ErrorModeSilent = True
        config.ConfigurationFor = "Tests"
        config.ConfigurationFile = TempFile("config.xml")

        ' Reading from a file that does not exist returns "FALSE" and raises FileNotFound exactly
        ' once.
        Assert.Equal("FALSE", config.GetValue("Settings", "Port"))
        Assert.Equal(1, missing)
        ' SetValue fails until CreateBlankConfigurationFile has made the file.
        Assert.False(config.SetValue("Settings", "Port", "5000"))
        Assert.True(config.CreateBlankConfigurationFile())
        Assert.True(config.SetValue("Settings", "Port", "5000"))
        ' A value with an apostrophe and double quotes must come back unchanged.
        Assert.True(config.SetValue("GamePlay", "DefaultName", "O'Neil ""Kid"""))
        Assert.True(config.SetValue("Settings", "Port", "6000"))

        Assert.Equal("6000", config.GetValue("Settings", "Port"))
        Assert.Equal("O'Neil ""Kid""", config.GetValue("GamePlay", "DefaultName"))
        ' A key asked for under the wrong section reads as "FALSE".
        Assert.Equal("FALSE", config.GetValue("Settings", "DefaultName"))
        ' Splitting on "<Section" gives one more piece than there are sections: 3 pieces minus 1
        ' means 2 sections, so replacing Port added none.
        Assert.Equal(2, IO.File.ReadAllText(config.ConfigurationFile).Split({"<Section"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub XmlConfigurationIsWrittenReadAndReplaced()
        Dim config As New clsXMLConfiguration
        Dim errors As New List(Of String)
        AddHandler config.ClassInitError, Sub(m) errors.Add(m)
        ' With no XMLFile set, GetValue returns "FALSE" and SetValue returns False; each raises
        ' ClassInitError, giving 2 errors.
        Assert.Equal("FALSE", config.GetValue("Display", "Opacity"))
        Assert.False(config.SetValue("Display", "Opacity", "0.5"))
        Assert.Equal(2, errors.Count)

        ' The file does not exist yet: the first value makes it.
        config.XMLFile = TempFile("settings.xml")
        Assert.True(config.SetValue("Display", "Opacity", "0.5"))
        Assert.True(config.SetValue("Settings", "Port", "5000"))
        Assert.True(config.SetValue("Display", "Opacity", "0.9"))

        Assert.Equal("0.9", config.GetValue("Display", "Opacity"))
        Assert.Equal("5000", config.GetValue("Settings", "Port"))
        ' Unlike clsXML, a missing key here returns Nothing rather than "FALSE".
        Assert.Null(config.GetValue("Settings", "Opacity"))
    End Sub

    <Fact>
    Public Sub LogAppendsToTheCallersFile()
        ' A unique caller name makes the log file new, so only this test's lines are in it.
        Dim caller As String = "Test" & Guid.NewGuid().ToString("N")
        Dim log As New clsLog(caller, "9.9")
        log.Write("first entry")
        log.DoLogging = False
        log.Write("not written")
        log.DoLogging = True
        log.Write("second entry")

        ' The path uses the same BaseDirectory + "DebugLog\" expression as clsLog. The entry
        ' written while DoLogging was False must be absent.
        Dim lines() As String = IO.File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory + "DebugLog\" + caller + ".Log")
        Assert.Equal({" : " & caller & " ( 9.9 ) first entry", " : " & caller & " ( 9.9 ) second entry"}, lines)
    End Sub

    <Fact>
    Public Sub ServerAndClientExchangeTextOnLoopback()
        Dim server As New clsServer
        Dim accepted As New Threading.ManualResetEventSlim
        ' The blocking collections let the test wait, with a timeout, for data raised on the
        ' network threads.
        Dim atServer As New Concurrent.BlockingCollection(Of String)
        Dim atClient As New Concurrent.BlockingCollection(Of String)
        AddHandler server.ClientAccepted, Sub() accepted.Set()
        AddHandler server.DataRecieved, Sub(d) atServer.Add(d)
        server.Port = TestSupport.FreePort()
        Assert.True(server.StartServer())

        Dim client As New clsClient
        AddHandler client.DataRecieve, Sub(d) atClient.Add(d)
        client.IPAddr = Net.IPAddress.Loopback
        client.Port = server.Port
        Assert.True(client.StartClient())
        Assert.True(accepted.Wait(5000))

        Dim data As String = Nothing
        Assert.True(client.SendData("0|d2-d4"))
        Assert.True(atServer.TryTake(data, 5000))
        Assert.Equal("0|d2-d4", data)
        ' After the event fires, GetInput returns the same last received text.
        Assert.Equal("0|d2-d4", server.GetInput())
        Assert.True(server.SendData("0|d7-d5"))
        Assert.True(atClient.TryTake(data, 5000))
        Assert.Equal("0|d7-d5", data)

        ' The server closes: the client's listener ends, and the server can send no more.
        server.CloseConnection()
        ' The client's private receive thread is read through reflection so the test can wait for
        ' it to end.
        Dim listener As Threading.Thread = CType(GetType(clsClient).GetField("myThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(client), Threading.Thread)
        Assert.True(listener.Join(5000))
        ' Once the server has closed, SendData reports failure instead of sending.
        Assert.False(server.SendData("1|CLOSING"))
        client.CloseConnection()
    End Sub

    <Fact>
    Public Sub ServerTakesClientsUpToItsLimit()
        Dim server As New clsServer With {.Port = TestSupport.FreePort(), .MaxConnectionAllowed = 2}
        Dim accepted As New Threading.SemaphoreSlim(0)
        AddHandler server.ClientAccepted, Sub() accepted.Release()
        Assert.True(server.StartServer())

        Dim first As New clsClient With {.IPAddr = Net.IPAddress.Loopback, .Port = server.Port}
        Assert.True(first.StartClient())
        Assert.True(accepted.Wait(5000))
        ' Closing the first client leaves the server free to accept the second, since the limit is
        ' 2.
        first.CloseConnection()

        Dim second As New clsClient With {.IPAddr = Net.IPAddress.Loopback, .Port = server.Port}
        Assert.True(second.StartClient())
        Assert.True(accepted.Wait(5000))
        ' That was the last one: when it leaves, the listener ends instead of accepting again.
        second.CloseConnection()
        ' The short wait is enough to show that no third accept happens.
        Assert.False(accepted.Wait(500))
        server.CloseConnection()
    End Sub

    <Fact>
    Public Sub ServerRefusesLowPortAndClientReportsNoHost()
        Dim server As New clsServer
        Dim errors As New List(Of Integer)
        AddHandler server.ServerSetupError, Sub(m, n) errors.Add(n)
        ' A port of 999 is refused before listening, and the error handler receives 10001.
        server.Port = 999
        Assert.False(server.StartServer())
        Assert.Equal({10001}, errors)

        Dim client As New clsClient
        AddHandler client.ClientSetupError, Sub(m, n) errors.Add(n)
        client.IPAddr = Net.IPAddress.Loopback
        ' Nothing listens on the fresh port, so connecting fails. The shared list then holds 10001
        ' followed by 10005.
        client.Port = TestSupport.FreePort()
        Assert.False(client.StartClient())
        Assert.Equal({10001, 10005}, errors)
    End Sub
End Class
