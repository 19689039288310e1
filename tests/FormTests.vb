<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the real forms under Xvfb, one test a job, then the rules the replace runs rest on.</summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder tree under the temp path, made unique by a new GUID, so runs
    ''' never see each other's files; Dispose removes the whole tree.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "GlobalRenamerTests" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The source folder exists before any test body runs, because the field initializer creates
    ''' it.
    ''' </summary>
    Private ReadOnly Src As String = Directory.CreateDirectory(Path.Combine(Root, "src")).FullName
    ' The copy-to folder holds the find text "foo", which no run may change.
    Private ReadOnly Out As String = Directory.CreateDirectory(Path.Combine(Root, "fooOut")).FullName
    ''' <summary>
    ''' This is Shared because the timer lambda in the Shared AnswerDialog writes it. It is reset to
    ''' Nothing on each call, so a test can tell whether a dialog was seen at all.
    ''' </summary>
    Private Shared LastDialog As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Answers the next modal dialog with its AcceptButton, or cancels it, and notes its title.</summary>
    Private Shared Sub AnswerDialog(ByVal accept As Boolean)
        LastDialog = Nothing
        ' A Forms timer ticks on the UI thread while a modal dialog runs its own message loop, so
        ' this must be started before the click that opens the dialog.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Every 100 ms it looks for the first modal form and stops once one
                               ' is found; until then it keeps polling.
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       LastDialog = f.Text
                                       ' Accepting assumes the dialog has an AcceptButton.
                                       ' Cancelling sets DialogResult, which closes the modal
                                       ' form.
                                       If accept Then f.AcceptButton.PerformClick() Else f.DialogResult = DialogResult.Cancel
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Picks a folder in the blank row's browser, as the user does.</summary>
    Private Shared Function AddRow(ByVal f As frmMain, ByVal folder As String) As FolderFromControl
        ' The blank row is always at index 0: after a folder is picked, a new blank row takes that
        ' place, as AddSourceFolderOnOkOnly checks.
        Dim row As FolderFromControl = DirectCast(f.pContent.Controls(0), FolderFromControl)
        ' The path is preset, so accepting the browser returns exactly this folder.
        row.fbdFindFolders.SelectedPath = folder
        AnswerDialog(True)
        ' PerformClick blocks until the browser closes, which is why AnswerDialog is armed first.
        row.btnChoice.PerformClick()
        Return row
    End Function

    ''' <summary>
    ''' The form is shown before its text boxes are filled, and the copy-to box always starts at
    ''' Out.
    ''' </summary>
    Private Function NewForm(ByVal find As String, ByVal replace As String) As frmMain
        Dim f As New frmMain
        f.Show()
        f.tbCopyTo.Text = Out
        f.tbToFind.Text = find
        f.tbToReplace.Text = replace
        Return f
    End Function

    ''' <summary>Where a run puts a source path: under the copy-to folder at the full path.</summary>
    Private Function Target(ByVal ParamArray parts() As String) As String
        ' The leading slash of the absolute source path is trimmed, so Path.Combine appends it
        ' rather than discarding Out; for example, source /tmp/R/src maps to
        ' /tmp/R/fooOut/tmp/R/src.
        Return Path.Combine(Out, Path.Combine(parts).TrimStart("/"c))
    End Function

    Private Function MakeTree() As Byte()
        ' The same bytes go into both image files and are returned, so tests can compare the
        ' copies byte for byte.
        Dim png As Byte() = {102, 111, 111, 0, 70, 79, 79}
        Directory.CreateDirectory(Path.Combine(Src, "fooDir"))
        ' The text holds the find text in two cases plus a shorter "Fo" that must not match.
        File.WriteAllText(Path.Combine(Src, "fooDir", "fooFOO.txt"), "a foo b FOO c Fo")
        File.WriteAllText(Path.Combine(Src, "Keep.txt"), "AbC")
        File.WriteAllBytes(Path.Combine(Src, "foo.png"), png)
        ' The upper-case extension checks that the image is still copied unchanged.
        File.WriteAllBytes(Path.Combine(Src, "Cam.JPG"), png)
        File.WriteAllBytes(Path.Combine(Src, "fooLatin1.txt"), {99, 97, 102, 233, 32, 102, 111, 111})
        Return png
    End Function

    <Fact>
    Public Sub StartOpensMainWindow()
        Dim seen As String = Nothing
        ' Main runs its own message loop and blocks, so this timer reads the window's state from
        ' inside that loop and then closes it to let Main return.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim f As frmMain = DirectCast(Application.OpenForms(0), frmMain)
                               Dim row As FolderFromControl = DirectCast(f.pContent.Controls(0), FolderFromControl)
                               seen = String.Join("|", f.Visible, f.Text, f.pContent.Controls.Count, row.tbFolder.Text, f.tbCopyTo.Text,
                                                  f.tbToFind.Text, f.tbToReplace.Text, f.btnReplace.Text, f.lbLog.Items.Count)
                               f.Close()
                           End Sub
        t.Start()
        frmMain.Main()
        ' Expected on start: visible window, its title, one empty folder row, empty boxes, the
        ' Replace button and an empty log.
        Assert.Equal("True|Global Renamer|1|||||Replace|0", seen)
    End Sub

    <Fact>
    Public Sub AddSourceFolderOnOkOnly()
        Using f As frmMain = NewForm("", "")
            Dim row As FolderFromControl = AddRow(f, Src)
            Assert.Equal(Src, row.tbFolder.Text)
            Assert.Equal(2, f.pContent.Controls.Count)
            Dim blank As FolderFromControl = DirectCast(f.pContent.Controls(0), FolderFromControl)
            Assert.Equal("", blank.tbFolder.Text)
            ' The new blank row's browser starts at the folder that was just chosen.
            Assert.Equal(Src, blank.fbdFindFolders.SelectedPath)

            ' Cancelling the browser must leave the row empty and add no row.
            AnswerDialog(False)
            blank.btnChoice.PerformClick()
            Assert.Equal("Browse For Folder", LastDialog)
            Assert.Equal("", blank.tbFolder.Text)
            Assert.Equal(2, f.pContent.Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveSourceFolderKeepsBlankRow()
        Using f As frmMain = NewForm("", "")
            Dim row As FolderFromControl = AddRow(f, Src)
            Dim blank As Control = f.pContent.Controls(0)
            ' Removing a filled row clears its text and takes it out of the panel.
            row.btnRemove.PerformClick()
            Assert.Equal("", row.tbFolder.Text)
            Assert.Same(blank, Assert.Single(f.pContent.Controls))
            ' The blank row cannot be removed, so one row always remains.
            DirectCast(blank, FolderFromControl).btnRemove.PerformClick()
            Assert.Same(blank, Assert.Single(f.pContent.Controls))
        End Using
    End Sub

    <Fact>
    Public Sub ChooseCopyToFolder()
        Using f As frmMain = NewForm("", "")
            ' The box is cleared, so the assertion can only pass if the dialog filled it.
            f.tbCopyTo.Text = ""
            f.fbdCopyToFolder.SelectedPath = Out
            AnswerDialog(True)
            f.btnCopyTo.PerformClick()
            Assert.Equal(Out, f.tbCopyTo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceOneFolder()
        Dim png As Byte() = MakeTree()
        Using f As frmMain = NewForm("foo", "Bar")
            AddRow(f, Src).btnReplace.PerformClick()
            ' Matching ignores case ("foo" and "FOO" both become "Bar") and applies to folder and
            ' file names as well as text; "Fo" is too short to match.
            Assert.Equal("a Bar b Bar c Fo", File.ReadAllText(Target(Src, "BarDir", "BarBar.txt")))
            Assert.Equal("AbC", File.ReadAllText(Target(Src, "Keep.txt")))
            ' Image files are skipped for text replacement but still copied under their renamed
            ' name with identical bytes.
            Assert.Equal(png, File.ReadAllBytes(Target(Src, "Bar.png")))
            Assert.Equal(png, File.ReadAllBytes(Target(Src, "Cam.JPG")))
            Assert.Equal(New Byte() {99, 97, 102, 233, 32, 66, 97, 114}, File.ReadAllBytes(Target(Src, "BarLatin1.txt")))
            ' The log puts the newest entry first, so the end-of-scan line is at index 0 and the
            ' start line is last.
            Assert.Equal("Scanning folder done: " & Src, f.lbLog.Items(0))
            Assert.Equal("Scanning folder: " & Src, f.lbLog.Items(f.lbLog.Items.Count - 1))
            Assert.Contains("Skipped file (File extension: .png): " & Path.Combine(Src, "foo.png"), f.lbLog.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceOneFolderDoesNothingWithoutItsInputs()
        MakeTree()
        ' Each setup leaves out one input or points copy-to at a folder that does not exist, and
        ' each must start no run.
        For Each setup As (CopyTo As String, Find As String, Replace As String) In
                {("", "foo", "Bar"), (Path.Combine(Root, "none"), "foo", "Bar"), (Out, "", "Bar"), (Out, "foo", "")}
            Using f As frmMain = NewForm(setup.Find, setup.Replace)
                f.tbCopyTo.Text = setup.CopyTo
                AddRow(f, Src).btnReplace.PerformClick()
                Assert.Empty(f.lbLog.Items)
            End Using
        Next

        Using f As frmMain = NewForm("foo", "Bar")
            Dim row As FolderFromControl = AddRow(f, Src)
            ' The folder is deleted after being chosen, so the run meets a missing folder and
            ' shows a dialog instead.
            Directory.Delete(Src, True)
            AnswerDialog(True)
            row.btnReplace.PerformClick()
            Assert.Equal("No such folder", LastDialog)
            Assert.Empty(f.lbLog.Items)
        End Using
        ' None of these attempts may write anything into the copy-to folder.
        Assert.Empty(Directory.GetFileSystemEntries(Out))
    End Sub

    <Fact>
    Public Sub ReplaceAllRunsRowsInOrderAdded()
        Dim a As String = Directory.CreateDirectory(Path.Combine(Root, "a")).FullName
        File.WriteAllText(Path.Combine(a, "fooA.txt"), "foo")
        File.WriteAllText(Path.Combine(Src, "fooB.txt"), "FOO")
        Using f As frmMain = NewForm("foo", "Bar")
            AddRow(f, a)
            AddRow(f, Src)
            f.btnReplace.PerformClick()
            Assert.Equal("Bar", File.ReadAllText(Target(a, "BarA.txt")))
            Assert.Equal("Bar", File.ReadAllText(Target(Src, "BarB.txt")))
            Dim log As List(Of String) = f.lbLog.Items.Cast(Of String).ToList()
            ' Because the log is newest first, a higher index means an earlier entry: folder a,
            ' added first, was scanned first.
            Assert.True(log.IndexOf("Scanning folder: " & a) > log.IndexOf("Scanning folder: " & Src))
            Assert.True(f.pContent.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceKeepsTextHoldingTheFindTextAndRerunsAfterAFailure()
        MakeTree()
        ' The replacement contains the find text regardless of case, so a run must not replace
        ' inside text it has already written.
        Using f As frmMain = NewForm("foo", "FooD")
            Dim row As FolderFromControl = AddRow(f, Src)
            row.btnReplace.PerformClick()
            Assert.Equal("a FooD b FooD c Fo", File.ReadAllText(Target(Src, "FooDDir", "FooDFooD.txt")))

            ' A copy that fails ends its run, and the window takes the next one.
            File.Delete(Target(Src, "FooDDir", "FooDFooD.txt"))
            ' A directory at the target file's path makes the copy throw, and the exception comes
            ' out of PerformClick.
            Directory.CreateDirectory(Target(Src, "FooDDir", "FooDFooD.txt"))
            Assert.Throws(Of UnauthorizedAccessException)(Sub() row.btnReplace.PerformClick())
            ' Even after the failure the inputs are enabled again, so another run can start.
            Assert.True(f.tbToFind.Enabled And f.pContent.Enabled)
            Directory.Delete(Target(Src, "FooDDir", "FooDFooD.txt"))

            File.WriteAllText(Path.Combine(Src, "fooDir", "fooFOO.txt"), "foo again")
            File.WriteAllBytes(Path.Combine(Src, "foo.png"), {1, 2})
            ' The rerun overwrites the earlier copies with the new source contents.
            row.btnReplace.PerformClick()
            Assert.Equal("FooD again", File.ReadAllText(Target(Src, "FooDDir", "FooDFooD.txt")))
            Assert.Equal(New Byte() {1, 2}, File.ReadAllBytes(Target(Src, "FooD.png")))

            ' Folders that differ only in case are copied to one place; the "FooD.txt" of the second
            ' must leave the first one's copy of "foo.txt" there.
            Dim lower As String = Directory.CreateDirectory(Path.Combine(Root, "foo")).FullName
            ' On a case-sensitive file system these are two folders, and both rename to "FooD"
            ' under the copy-to tree.
            Dim upper As String = Directory.CreateDirectory(Path.Combine(Root, "FOO")).FullName
            File.WriteAllText(Path.Combine(lower, "foo.txt"), "foo")
            File.WriteAllText(Path.Combine(upper, "FooD.txt"), "x")
            AddRow(f, lower).btnReplace.PerformClick()
            AddRow(f, upper).btnReplace.PerformClick()
            ' The second folder's "FooD.txt" itself holds "Foo", so it is renamed "FooDD.txt" and
            ' does not overwrite the first folder's "FooD.txt".
            Assert.Equal("FooD", File.ReadAllText(Target(Root, "FooD", "FooD.txt")))
        End Using
    End Sub
End Class
