Imports System.Net
Imports System.Runtime.InteropServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the program's main form the way My.Application does and pumps its messages on the
''' test thread. Its update check asks the VersionServer, which answers latest. A timer closes
''' each message box as it opens, noting "caption: text", and answers Mono's file and folder
''' dialogs with Choice.
''' </summary>
Friend NotInheritable Class FormHost
    Implements IDisposable

    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
    Public ReadOnly Form As SecureDelete.Form1
    Public ReadOnly Boxes As New List(Of String)
    Public Choice As String
    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _noted As New HashSet(Of Form)

    Public Sub New(Optional latest As String = "1.0.4.0")
        SecureDelete.My.MySettings.Default("VersionUrl") = VersionServer.Url & "?" & latest
        Dim app = SecureDelete.My.MyProject.Application
        app.GetType().GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Form = app.GetType().GetProperty("MainForm", Hidden).GetValue(app)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
        Form.Show()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Select Case open.GetType().Name
                Case "MessageBoxForm"
                    ' A box can stay listed for a few ticks after Close, so it is noted once.
                    If _noted.Add(open) Then Boxes.Add(open.Text & ": " & Field(open, "msgbox_text"))
                    open.Close()
                Case "DialogForm"
                    Dim dialog = Field(open, "owner")
                    If TypeOf dialog Is FileDialog Then
                        Field(dialog, "fileNameComboBox").Text = Choice
                        Field(dialog, "openSaveButton").PerformClick()
                    Else
                        dialog.SelectedPath = Choice
                        Field(dialog, "okButton").PerformClick()
                    End If
            End Select
        Next
    End Sub

    Private Shared Function Field(target As Object, name As String) As Object
        Dim type = target.GetType()
        Do While type.GetField(name, Hidden) Is Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, Hidden).GetValue(target)
    End Function

    ''' <summary>Pumps messages until done() holds; False after 20 seconds.</summary>
    Public Function WaitFor(done As Func(Of Boolean)) As Boolean
        Dim limit = DateTime.Now.AddSeconds(20)
        Do Until done()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>Raises a control's event through its protected On... method, as Windows Forms does.</summary>
    Public Shared Sub Raise(control As Control, name As String, e As EventArgs)
        control.GetType().GetMethod("On" & name, Hidden).Invoke(control, {e})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        Form.Close()
    End Sub
End Class

Friend Module Disk
    <DllImport("libc")>
    Public Function link(existing As String, newName As String) As Integer
    End Function

    Public Function NewFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Directory.CreateDirectory(path)
        Return path
    End Function

    ''' <summary>A new file, "secret.txt" in a new folder.</summary>
    Public Function NewFile() As String
        Dim file = IO.Path.Combine(NewFolder(), "secret.txt")
        IO.File.WriteAllText(file, "secret")
        Return file
    End Function
End Module

''' <summary>A version server on 127.0.0.1 for the update check: it answers with the query text.</summary>
Friend Module VersionServer
    Public ReadOnly Url As String = Start()

    Private Function Start() As String
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim address = $"http://127.0.0.1:{CType(free.LocalEndpoint, IPEndPoint).Port}/"
        free.Stop()
        Dim server As New HttpListener()
        server.Prefixes.Add(address)
        server.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Do
                                         Dim context = server.GetContext()
                                         Dim body = Text.Encoding.UTF8.GetBytes(context.Request.Url.Query.TrimStart("?"c))
                                         context.Response.OutputStream.Write(body, 0, body.Length)
                                         context.Response.Close()
                                     Loop
                                 End Sub)
        Return address & "versions/securedelete-version.txt"
    End Function
End Module
