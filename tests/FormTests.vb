''' <summary>
''' Each test opens its own FormHost, which builds Form1 as the application would, answers its
''' dialogs with Choice and closes its message boxes while noting them; the Using block closes the
''' form again. Tests select paths through the dialogs, simulate drags with Raise, start shredding
''' by clicking btnShred and then pump messages until the TextBox1 log or a noted box shows the
''' outcome. Files come from fresh temp folders made by the Disk helpers, so no test depends on
''' another's leftovers.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub StartOpensForm1AsMainForm()
        ' The default latest version equals the version in this title, so no update box appears at
        ' load.
        Using host As New FormHost()
            Assert.IsType(Of SecureDelete.Form1)(host.Form)
            Assert.Equal("SecureDelete 1.0.4.0", host.Form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectFileAndSelectFolderShowTheChosenPath()
        Dim file = NewFile()
        Dim folder = Path.GetDirectoryName(file)
        Using host As New FormHost()
            ' Choice must be set before the click, because the host's timer fills in the dialog
            ' while PerformClick waits for it.
            host.Choice = file
            host.Form.btnSelectFile.PerformClick()
            Assert.Equal(file, host.Form.lblFilePath.Text)
            host.Choice = folder
            host.Form.btnSelectFolder.PerformClick()
            Assert.Equal(folder, host.Form.lblFilePath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DragIsAcceptedOnlyWhenEveryPathExists()
        Dim file = NewFile()
        Dim folder = Path.GetDirectoryName(file)
        Using host As New FormHost()
            Dim drag = Function(paths As String())
                           ' The effect starts at None, so a DragEnter handler that leaves it
                           ' alone counts as a refusal, and DragDrop is raised only after Copy is
                           ' granted.
                           Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                           FormHost.Raise(host.Form, "DragEnter", e)
                           If e.Effect = DragDropEffects.Copy Then FormHost.Raise(host.Form, "DragDrop", e)
                           Return e.Effect
                       End Function
            ' One missing path rejects the whole drop, so the label keeps its initial "..." text.
            Assert.Equal(DragDropEffects.None, drag({file, Path.Combine(folder, "missing")}))
            Assert.Equal("...", host.Form.lblFilePath.Text)
            ' With {folder, file} dropped, the label shows folder, the first path.
            Assert.Equal(DragDropEffects.Copy, drag({folder, file}))
            Assert.Equal(folder, host.Form.lblFilePath.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(3, 10000)>
    <InlineData(5, 10000)>
    <InlineData(3, 0)>
    Public Sub ShredOnAFileOverwritesItWithZerosAndDeletesIt(passes As Integer, length As Integer)
        Dim folder = NewFolder()
        Dim file = Path.Combine(folder, "secret.bin")
        Dim copy = Path.Combine(folder, "link.bin")
        ' The 0xAB bytes cannot pass the later zeros check unless the file was really overwritten.
        Dim content = Enumerable.Repeat(CByte(&HAB), length).ToArray()
        IO.File.WriteAllBytes(file, content)
        ' The hard link shares the file's data, so after the original name is deleted it still
        ' shows what the last pass wrote; libc link returns 0 on success.
        Assert.Equal(0, link(file, copy))
        Using host As New FormHost()
            ' Checking RadioButton2 asks for five passes; left unchecked, the log must report
            ' three.
            host.Form.RadioButton2.Checked = (passes = 5)
            host.Form.lblFilePath.Text = file
            host.Form.btnShred.PerformClick()
            ' The log may fill only after the click returns, so messages are pumped; on timeout
            ' the log text becomes the failure message.
            Assert.True(host.WaitFor(Function() host.Form.TextBox1.Text.Contains("Time taken")), host.Form.TextBox1.Text)
            Assert.Contains($"overwritten {passes} times", host.Form.TextBox1.Text)
            Assert.Equal(host.Form.ProgressBar1.Maximum, host.Form.ProgressBar1.Value)
        End Using
        Assert.False(IO.File.Exists(file))
        ' New Byte(length - 1) {} is length zeros: 10000 zeros, or an empty array for length 0.
        Assert.Equal(New Byte(length - 1) {}, IO.File.ReadAllBytes(copy))
    End Sub

    <Fact>
    Public Sub ShredOnAFolderDeletesTheWholeTree()
        Dim folder = NewFolder()
        ' A nested folder with a file in it shows that the deletion reaches the whole tree.
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        IO.File.WriteAllText(Path.Combine(folder, "a.txt"), "secret")
        IO.File.WriteAllText(Path.Combine(folder, "sub", "b.txt"), "secret")
        Using host As New FormHost()
            host.Form.lblFilePath.Text = folder
            host.Form.btnShred.PerformClick()
            Assert.True(host.WaitFor(Function() host.Form.TextBox1.Text.Contains("Time taken for deleting the folder")), host.Form.TextBox1.Text)
            Assert.Contains("The folder has been successfully shredded and deleted.", host.Form.TextBox1.Text)
        End Using
        Assert.False(Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub ShredOnAFolderKeepsItAndSaysSoWhenAFileCannotBeOverwritten()
        Dim file = NewFile()
        ' Held open for reading only, as another program might, the file cannot be opened for writing.
        Using reader As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using host As New FormHost()
                host.Form.lblFilePath.Text = Path.GetDirectoryName(file)
                host.Form.btnShred.PerformClick()
                ' Either a box about shredding the folder or the log's closing line ends the wait;
                ' success must not be claimed.
                Assert.True(host.WaitFor(Function() host.Boxes.Any(Function(box) box.Contains("shredding the folder")) OrElse host.Form.TextBox1.Text.Contains("Time taken for deleting")))
                Assert.DoesNotContain("successfully shredded and deleted", host.Form.TextBox1.Text)
            End Using
        End Using
        ' The unchanged text shows nothing was written while the reader held the file.
        Assert.Equal("secret", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ShredOnAPathThatNoLongerExistsTouchesNothing()
        Dim kept = NewFile()
        Using host As New FormHost()
            host.Form.lblFilePath.Text = Path.Combine(Path.GetDirectoryName(kept), "gone.txt")
            host.Form.btnShred.PerformClick()
            ' The box had an empty caption, so its note starts with ": ".
            Assert.Contains(": The selected file or folder does not exist.", host.Boxes)
            ' The empty log shows no shredding began.
            Assert.Equal("", host.Form.TextBox1.Text)
        End Using
        Assert.True(IO.File.Exists(kept))
    End Sub

    <Fact>
    Public Sub LinkHandsTheSiteToTheUrlHandlerOrShowsAnError()
        Dim folder = NewFolder()
        ' The working directory is shared by the whole process, so Finally restores it even after
        ' a failed assertion.
        Dim before = Environment.CurrentDirectory
        Using host As New FormHost()
            Dim click = Sub() FormHost.Raise(host.Form.LinkLabel1, "LinkClicked", New LinkLabelLinkClickedEventArgs(host.Form.LinkLabel1.Links(0)))
            Try
                Environment.CurrentDirectory = folder
                click()
                ' With no program at the looked-up place, the click ends in exactly one box with
                ' an empty caption.
                Assert.Equal(1, host.Boxes.Where(Function(box) box.StartsWith(": ")).Count())
                ' A stand-in browser where Mono's shell execute looks for the link's program.
                Directory.CreateDirectory(Path.Combine(folder, "https:"))
                Dim browser = Path.Combine(folder, "https:", "vendor.example")
                ' The script writes its own path and arguments to "received" in the working
                ' folder.
                IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$0"" ""$@"" > received" & vbLf)
                Process.Start("chmod", $"+x ""{browser}""").WaitForExit()
                click()
                Assert.True(host.WaitFor(Function() IO.File.Exists("received")))
                Assert.Equal(folder & "/https://vendor.example", IO.File.ReadAllText("received").Trim())
                ' Still one such box, so the second click raised no error.
                Assert.Equal(1, host.Boxes.Where(Function(box) box.StartsWith(": ")).Count())
            Finally
                Environment.CurrentDirectory = before
            End Try
        End Using
    End Sub
End Class
