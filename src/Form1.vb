Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Threading.Tasks
Imports Microsoft.VisualBasic.Devices
Imports System.Diagnostics
Imports System.Security.Permissions
Imports System.Net.Http
Imports System.Data

Public Class Form1
    Private _shredThreads As New List(Of Thread)

    Private Sub Form1_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim paths As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Unless every dropped path exists, Effect stays None and the drop is refused.
            If paths.All(Function(path) File.Exists(path) Or Directory.Exists(path)) Then
                ' Allow the drop only if all selected items are files or folders
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    Private Sub Form1_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If files IsNot Nothing AndAlso files.Length > 0 Then
            ' Only the first dropped item is used.
            lblFilePath.Text = files(0)
        End If
    End Sub

    Private Sub btnShred_Click(sender As Object, e As EventArgs) Handles btnShred.Click
        ' The label starts as "...", which passes this check and is then caught by the existence
        ' tests below.
        If String.IsNullOrEmpty(lblFilePath.Text) Then
            MessageBox.Show("Please select a file or folder to shred.")
            Return
        End If

        If File.Exists(lblFilePath.Text) Then
            ' Shredding runs off the UI thread so the form keeps processing messages, which the
            ' worker's Me.Invoke calls depend on.
            Dim fileThread = New Thread(Sub()
                                            ShredFile(lblFilePath.Text)
                                            ' The loop's last report is the start of the final
                                            ' chunk, so the bar is filled to Maximum here once the
                                            ' file is gone.
                                            UpdateProgressBar(ProgressBar1.Maximum, ProgressBar1.Maximum)
                                        End Sub)
            fileThread.Start() ' Start a new thread
        ElseIf Directory.Exists(lblFilePath.Text) Then
            Dim folderThread = New Thread(Sub()
                                              ShredFolder(lblFilePath.Text)
                                          End Sub)
            folderThread.Start() ' Start a new folder deletion thread
        Else
            MessageBox.Show("The selected file or folder does not exist.")
            Return
        End If

        ' Update the UI on the UI thread using Invoke
        Me.Invoke(Sub()
                      TextBox1.AppendText($"{Environment.NewLine}Shredding started...{Environment.NewLine}")
                  End Sub)
    End Sub

    Private Sub btnSelectFile_Click(sender As Object, e As EventArgs) Handles btnSelectFile.Click
        Dim fileDialog As New OpenFileDialog()
        fileDialog.Filter = "All Files|*.*"
        fileDialog.Title = "Select a file to shred:"

        If fileDialog.ShowDialog() = DialogResult.OK Then
            lblFilePath.Text = fileDialog.FileName
        End If
    End Sub

    Private Sub btnSelectFolder_Click(sender As Object, e As EventArgs) Handles btnSelectFolder.Click
        Dim folderDialog As New FolderBrowserDialog()
        folderDialog.RootFolder = Environment.SpecialFolder.Desktop
        folderDialog.ShowNewFolderButton = True
        folderDialog.Description = "Select a folder to delete:"
        If folderDialog.ShowDialog() = DialogResult.OK Then
            lblFilePath.Text = folderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' This runs synchronously on whatever worker thread calls it, and touches controls only
    ''' through Me.Invoke. Errors are written to TextBox1 and not rethrown, so callers cannot tell
    ''' whether the file was removed.
    ''' </summary>
    Private Sub ShredFile(path As String)
        Try
            Dim fileLength As Long = New FileInfo(path).Length

            Dim chunkSize As Integer = 4096
            ' If neither option is checked, passes stays 0 and the overwrite loop runs no passes.
            Dim passes As Byte

            If RadioButton1.Checked Then
                passes = 3
            ElseIf RadioButton2.Checked Then
                passes = 5
            End If

            Dim fileStopwatch As Stopwatch = Stopwatch.StartNew() ' Start the stopwatch

            ' Open a file stream in write mode
            Using stream As New FileStream(path, FileMode.Open, FileAccess.Write)
                ' Perform multiple passes to overwrite data more effectively (e.g., 3 passes)
                For pass As Integer = 0 To passes - 1
                    ' Each pass rewinds so it overwrites the same bytes instead of writing past
                    ' the end and growing the file.
                    stream.Seek(0, SeekOrigin.Begin) ' Move to the beginning of the stream

                    ' Update the UI for each pass (0%)
                    Me.Invoke(Sub()
                                  ProgressBar1.Value = 0
                              End Sub)

                    ' Overwrite the file with a zero-filled chunk
                    Dim zeroChunk As Byte() = New Byte(chunkSize - 1) {}
                    For offset As Long = 0 To fileLength - 1 Step chunkSize
                        ' Each write covers one chunk, and the last is cut to what remains: a
                        ' 10000-byte file gets writes at offsets 0, 4096 and 8192, the last being
                        ' 10000 - 8192 = 1808 bytes.
                        Dim bytesToWrite As Integer = CInt(Math.Min(chunkSize, fileLength - offset))
                        stream.Write(zeroChunk, 0, bytesToWrite)

                        ' Progress uses the chunk's start offset, so with Maximum 100 the last
                        ' chunk of that file shows CInt(81.92) = 82. An empty file runs no
                        ' iterations, so this never divides by zero.
                        Dim progress As Integer = CInt(offset / fileLength * ProgressBar1.Maximum)
                        ' Update the progress bar on the UI thread using Invoke
                        Me.Invoke(Sub()
                                      ProgressBar1.Value = progress
                                  End Sub)
                    Next
                Next
            End Using

            ' After shredding, delete the file
            File.SetAttributes(path, FileAttributes.Normal)
            ' Attributes are reset to Normal first because File.Delete throws on a read-only file.
            File.Delete(path)

            fileStopwatch.Stop() ' Stop the stopwatch after the file is shredded

            ' Calculate the time taken
            Dim elapsed As TimeSpan = fileStopwatch.Elapsed

            ' Format the time taken
            Dim timeTaken As String = $"{elapsed.Minutes} min, {elapsed.Seconds} sec, {elapsed.Milliseconds} msec."

            ' Update the UI with completion messages
            Me.Invoke(Sub()
                          TextBox1.AppendText($"The file '{path}' has been successfully shredded and overwritten {passes} times.{Environment.NewLine}")
                      End Sub)

            ' Update the UI with time taken message
            Me.Invoke(Sub()
                          TextBox1.AppendText($"Time taken to delete the file: {timeTaken}.{Environment.NewLine}")
                      End Sub)
        Catch ex As Exception
            ' Update the TextBox1 with the error message (on the UI thread)
            Me.Invoke(Sub()
                          TextBox1.AppendText($"An error occurred while shredding the file '{path}': {ex.Message}{Environment.NewLine}")
                      End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' This runs on a worker thread. Every file is shredded concurrently, and then the whole tree,
    ''' including now-empty subfolders, is removed with a recursive delete.
    ''' </summary>
    Private Sub ShredFolder(path As String)
        Try
            ' Start the stopwatch to measure the total time taken for the folder deletion
            Dim totalStopwatch As New Stopwatch()
            totalStopwatch.Start()

            ' Get all files in the folder and its subdirectories
            Dim filesToDelete As List(Of String) = Directory.GetFiles(path, "*.*", SearchOption.AllDirectories).ToList()

            ' Update the ProgressBar1 maximum on the UI thread using Invoke
            Me.Invoke(Sub()
                          ProgressBar1.Maximum = filesToDelete.Count
                      End Sub)

            ' Create a list to store tasks for shredding and deleting files concurrently
            Dim tasks As List(Of Task) = New List(Of Task)()
            Dim fileDeletionTimes As List(Of TimeSpan) = New List(Of TimeSpan)()

            ' Create shredding and deleting tasks concurrently
            For Each filePath As String In filesToDelete
                Dim elapsed As TimeSpan = totalStopwatch.Elapsed
                tasks.Add(ShredAndDeleteFileAsync(filePath))
                Dim fileElapsed As TimeSpan = totalStopwatch.Elapsed
                fileDeletionTimes.Add(fileElapsed - elapsed) ' Store the time taken for each file deletion
            Next

            ' Wait for all shredding and deleting tasks to complete
            Task.WaitAll(tasks.ToArray())

            ' Delete the folder and its subdirectories
            Directory.Delete(path, True)

            totalStopwatch.Stop() ' Stop the stopwatch after all files are shredded and deleted

            ' Calculate the total time taken
            Dim totalElapsed As TimeSpan = totalStopwatch.Elapsed

            ' Calculate the total time taken for deleting the folder (excluding the time taken for file deletions)
            Dim totalFileDeletionTime As TimeSpan = TimeSpan.Zero
            For Each fileTime As TimeSpan In fileDeletionTimes
                totalFileDeletionTime += fileTime
            Next
            Dim elapsedTimeExcludingFiles As TimeSpan = totalElapsed - totalFileDeletionTime

            ' Update the UI with completion messages
            Dim message As String = $"The folder has been successfully shredded and deleted.{Environment.NewLine}"
            message += $"Time taken for deleting the folder '{path}': {elapsedTimeExcludingFiles.Minutes} min, {elapsedTimeExcludingFiles.Seconds} sec, {elapsedTimeExcludingFiles.Milliseconds} msec."
            ' Update the UI with time taken message
            Me.Invoke(Sub()
                          TextBox1.AppendText($"{Environment.NewLine}{message}")
                      End Sub)
        Catch ex As Exception
            ' Handle exceptions
            MessageBox.Show("An error occurred while shredding the folder: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This runs the shred on a pool thread. If the file still exists afterwards, it is truncated
    ''' to zero length; if that fails too, the error is rethrown so the folder is not deleted.
    ''' </summary>
    Private Async Function ShredAndDeleteFileAsync(path As String) As Task
        Await Task.Run(Sub() ShredFile(path)) ' Shred the file asynchronously

        ' Truncate the file if it still exists after shredding
        If File.Exists(path) Then
            Try
                Using stream As New FileStream(path, FileMode.Open, FileAccess.Write)
                    stream.SetLength(0)
                End Using
            Catch ex As Exception
                MessageBox.Show("An error occurred while shredding the file: " & ex.Message)
                Throw
            End Try
        End If
    End Function

    Private Sub UpdateProgressBar(value As Integer, maximum As Integer)
        ' Update the ProgressBar on the UI thread
        If Me.InvokeRequired Then
            ' On a worker thread this re-enters itself on the UI thread with the same arguments.
            Me.Invoke(Sub() UpdateProgressBar(value, maximum))
        Else
            ' ProgressBar throws ArgumentOutOfRangeException for a Value outside Minimum..Maximum,
            ' so the value is clamped to the current range before Maximum changes.
            ProgressBar1.Value = Math.Max(ProgressBar1.Minimum, Math.Min(value, ProgressBar1.Maximum))
            ProgressBar1.Maximum = maximum
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim url As String = "https://vendor.example"
        Try
            ' Open the URL in the default web browser
            Dim psi As New ProcessStartInfo() With {
                .FileName = url,
                .UseShellExecute = True
            }
            ' Shell execute lets the URL open in its registered handler instead of being started
            ' as a program.
            Process.Start(psi)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Async lets the form show while the check runs. A network error or version text that Version
    ''' cannot parse ends in the error message below.
    ''' </summary>
    Private Async Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim versionUrl As String = My.Settings.VersionUrl
        Try
            ' Check online for a newer release
            Using client As New HttpClient()
                Dim latestVersionText As String = Await client.GetStringAsync(versionUrl)
                Dim latestVersion As New Version(latestVersionText)
                Dim currentVersion As Version = My.Application.Info.Version
                If currentVersion < latestVersion Then
                    MessageBox.Show($"A new version ({latestVersion.ToString()}) is available. Please update your application." & vbCrLf & $"Current version in use: {currentVersion.ToString()}", "Update Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show($"Failed to check for updates. Error: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
