Imports System.Reflection

Module TestSupport

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' clsLog writes to BaseDirectory + "DebugLog\"; under the test host BaseDirectory has no
    ''' trailing separator, so the folder is made from the same expression.
    ''' </summary>
    Public Sub MakeLogFolder()
        IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory + "DebugLog")
    End Sub

    Public Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>
    ''' Sets a private field, or a WithEvents member (a property in VB), of an object.
    ''' </summary>
    Public Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim prop As PropertyInfo = target.GetType().GetProperty(name, Hidden)
        If prop IsNot Nothing Then
            prop.SetValue(target, value)
        Else
            target.GetType().GetField(name, Hidden).SetValue(target, value)
        End If
    End Sub

    Public Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim prop As PropertyInfo = target.GetType().GetProperty(name, Hidden)
        If prop IsNot Nothing Then Return prop.GetValue(target)
        Return target.GetType().GetField(name, Hidden).GetValue(target)
    End Function

    Public Sub CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object)
        target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Sub

    ''' <summary>
    ''' Until the timer is disposed, answers each modal dialog from inside its own loop: a T gets
    ''' the answer, any other (an InputBox) is accepted as it stands.
    ''' </summary>
    Public Function AnswerDialogs(Of T As Windows.Forms.Form)(ByVal answer As Action(Of T)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToList()
                                       If Not (dialog.Modal AndAlso dialog.Visible) Then Continue For
                                       If TypeOf dialog Is T Then answer(CType(dialog, T)) Else dialog.AcceptButton.PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Pumps this thread's window messages until the condition holds or five seconds pass.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module
