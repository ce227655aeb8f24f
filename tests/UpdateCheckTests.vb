''' <summary>
''' Checks the message boxes shown at load against what the version server returns: a newer version
''' gives one Update Available box, the current version none, and text that is no version one error
''' box. BoxesAtLoad waits at most two seconds for a box.
''' </summary>
Public Class UpdateCheckTests

    Private Shared Function BoxesAtLoad(latest As String) As List(Of String)
        Using host As New FormHost(latest)
            Dim quiet = DateTime.Now.AddSeconds(2)
            host.WaitFor(Function() host.Boxes.Any() OrElse DateTime.Now > quiet)
            Return host.Boxes
        End Using
    End Function

    <Fact>
    Public Sub LoadTellsOfANewerVersionOnlyAndOfTextThatIsNoVersion()
        Assert.Equal({"Update Available: A new version (1.0.5.0) is available. Please update your application." & vbCrLf & "Current version in use: 1.0.4.0"}, BoxesAtLoad("1.0.5.0"))
        Assert.Empty(BoxesAtLoad("1.0.4.0"))
        Assert.StartsWith("Error: Failed to check for updates. Error: ", Assert.Single(BoxesAtLoad("none")))
    End Sub
End Class
