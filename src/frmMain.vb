''' <summary>
''' Copies folder trees into a target folder, replacing a search text, matched regardless of case,
''' in folder names, file names and text file contents. The form keeps a stack of folder-entry
''' controls in pContent. Their IsEmpty and IsFilled events add or remove entries so that a blank
''' entry is kept available for input. A run starts from the Replace button or from an entry's
''' IsReplacing event. It goes through DoReplaceInFolder, which checks inputs and blocks re-entry,
''' then DoReplaceInFolders, which recurses through subfolders. For each file, DoReplaceInFile
''' either rewrites a replaced text copy or reports a skip, so the caller copies the file unchanged
''' under a replaced name.
''' </summary>
Public Class frmMain

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmMain())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Every entry control, this first one and each added later, gets the same three handlers,
        ' so all entries behave alike.
        Dim fc As New FolderFromControl
        AddHandler fc.IsEmpty, AddressOf FolderFromControl_IsEmpty
        AddHandler fc.IsFilled, AddressOf FolderFromControl_IsFilled
        AddHandler fc.IsReplacing, AddressOf FolderFromControl_IsReplacing
        pContent.Controls.Add(fc)
        fc.Dock = DockStyle.Top

        UpdateBorders()
    End Sub

    Private Sub FolderFromControl_IsEmpty(ByVal sender As FolderFromControl)
        ' An emptied entry is removed unless it is the one at index 0, which stays as the blank
        ' entry.
        If pContent.Controls(0) IsNot sender Then
            pContent.Controls.Remove(sender)
        End If
        ' Every child of pContent is assumed to be a FolderFromControl; if the entry at index 0
        ' holds text, a new blank entry is put at index 0.
        If DirectCast(pContent.Controls(0), FolderFromControl).tbFolder.Text.Length <> 0 Then
            Dim fc As New FolderFromControl
            AddHandler fc.IsEmpty, AddressOf FolderFromControl_IsEmpty
            AddHandler fc.IsFilled, AddressOf FolderFromControl_IsFilled
            AddHandler fc.IsReplacing, AddressOf FolderFromControl_IsReplacing
            fc.Dock = DockStyle.Top
            pContent.Controls.Add(fc)
            pContent.Controls.SetChildIndex(fc, 0)
            pContent.ScrollControlIntoView(fc)
        End If

        UpdateBorders()
    End Sub

    Private Sub FolderFromControl_IsFilled(ByVal sender As FolderFromControl)
        ' A new entry is only added when the entry just filled is the one at index 0, so refilling
        ' an older entry adds nothing.
        If pContent.Controls(0) Is sender Then
            Dim fc As New FolderFromControl
            AddHandler fc.IsEmpty, AddressOf FolderFromControl_IsEmpty
            AddHandler fc.IsFilled, AddressOf FolderFromControl_IsFilled
            AddHandler fc.IsReplacing, AddressOf FolderFromControl_IsReplacing

            fc.Dock = DockStyle.Top

            ' The new entry's folder dialog starts at the path that was just entered.
            fc.fbdFindFolders.SelectedPath = sender.tbFolder.Text

            pContent.Controls.Add(fc)
            pContent.Controls.SetChildIndex(fc, 0)
            pContent.ScrollControlIntoView(fc)
        End If

        UpdateBorders()
    End Sub

    Private Sub UpdateBorders()
        Dim Found As Boolean = False

        ' Only the first control visited, the one with the highest index, gets top padding 5. With
        ' three entries at indices 0, 1 and 2, entry 2 gets 5 and entries 1 and 0 get 0.
        For Count As Integer = pContent.Controls.Count - 1 To 0 Step -1
            Dim ct As FolderFromControl
            ct = DirectCast(pContent.Controls(Count), FolderFromControl)
            If Found = False Then
                ct.DockPadding.Top = 5
            Else
                ct.DockPadding.Top = 0
            End If
            Found = True
        Next
    End Sub

    Private Sub FolderFromControl_IsReplacing(ByVal sender As FolderFromControl)
        DoReplaceInFolder(sender.tbFolder.Text)
    End Sub

    ''' <summary>
    ''' Set for the length of a run. While it is set, DoReplaceInFolder returns at once, so messages
    ''' handled during AddLog's DoEvents cannot start a second run.
    ''' </summary>
    Dim bWorking As Boolean = False

    Private Sub DoReplaceInFolder(ByVal Folder As String)
        If bWorking Then Exit Sub
        ' Missing target, source, find or replace text ends the call silently; only a source path
        ' that does not exist shows a message.
        If tbCopyTo.Text = "" Or IO.Directory.Exists(tbCopyTo.Text) = False Then Exit Sub
        If Folder = "" Then Exit Sub
        If tbToFind.Text = "" Or tbToReplace.Text = "" Then Exit Sub
        If Not IO.Directory.Exists(Folder) Then
            MessageBox.Show("There isn't any folder called " & Folder & "!", "No such folder", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        bWorking = True

        tbToFind.Enabled = Not bWorking
        tbToReplace.Enabled = Not bWorking
        pContent.Enabled = Not bWorking

        ' A failed copy still ends the run, so the next one can start; the error goes on to the caller.
        Try
            DoReplaceInFolders(Folder)
        Finally
            bWorking = False

            tbToFind.Enabled = Not bWorking
            tbToReplace.Enabled = Not bWorking
            pContent.Enabled = Not bWorking
        End Try

    End Sub

    ''' <summary>
    ''' Depth first: all subfolders are handled before this folder's own files. Each folder's mirror
    ''' is created before its files are written into it.
    ''' </summary>
    Private Sub DoReplaceInFolders(ByVal sFolder As String)
        AddLog("Scanning folder: " & sFolder)
        sFolder = IO.Path.GetFullPath(sFolder)
        For Each sDir As String In ScanFolder(sFolder)
            AddLog("Found folder: " & sDir & " in folder: " & sFolder)
            DoReplaceInFolders(sDir)
        Next

        Dim sNewFolder As String = tbCopyTo.Text
        If sNewFolder.EndsWith("\") = False Then sNewFolder &= "\"
        ' The source path is mirrored under the target with the drive colon dropped, and only the
        ' mirrored part is replaced. Example: target "D:\Out" and source "C:\Src\A" give
        ' "D:\Out\C\Src\A\" before replacing.
        sNewFolder &= DoReplace(sFolder.Replace(":", ""))
        If sNewFolder.EndsWith("\") = False Then sNewFolder &= "\"

        AddLog("Creating folder: " & sNewFolder)
        IO.Directory.CreateDirectory(sNewFolder)
        AddLog("Starting replace in folder: " & sFolder)
        For Each sFile As String In IO.Directory.GetFiles(sFolder)
            ' A True result means DoReplaceInFile already wrote the replaced text copy. False
            ' means the file was skipped by extension and is copied here byte for byte under the
            ' replaced name.
            If DoReplaceInFile(sFile) = False Then
                Dim sNewFile As String = sNewFolder
                sNewFile &= DoReplace(IO.Path.GetFileName(sFile))

                If IO.File.Exists(sNewFile) Then
                    IO.File.Delete(sNewFile)
                End If
                IO.File.Copy(sFile, sNewFile)
            End If
        Next
        AddLog("Scanning folder done: " & sFolder)
    End Sub

    ''' <summary>
    ''' Returns True when it wrote a replaced copy and False when the extension is on the skip list.
    ''' It builds the target folder the same way DoReplaceInFolders does, so the copy lands in the
    ''' mirror folder that was already created.
    ''' </summary>
    Private Function DoReplaceInFile(ByVal sFile As String) As Boolean
        AddLog("Replacing file:" & sFile)
        Dim sFileOut As String = ""


        Dim sFileExt As String = ""
        If IO.Path.HasExtension(sFile) Then sFileExt = IO.Path.GetExtension(sFile)

        Dim DoScan As Boolean = True

        Select Case sFileExt.ToLower
            Case ".dll", ".exe", ".com", ".bin", ".pdb", ".img", ".gif", ".jpg", ".jpeg", ".png", ".bmp", ".resource", ".resources", ".iso", ".rar", ".zip", ".ico", ".cur", ".ani"
                DoScan = False

            Case Else
        End Select

        If DoScan = False Then
            AddLog("Skipped file (File extension: " & sFileExt & "): " & sFile)
        Else
            Dim sFileIn As String
            Dim sr As IO.StreamReader
            ' The strict UTF-8 decoder throws on invalid bytes, which is what sends unreadable
            ' input to the fallback below.
            sr = New IO.StreamReader(sFile, New System.Text.UTF8Encoding(False, True))

            Try
                sFileIn = sr.ReadToEnd
            Catch ex As System.Text.DecoderFallbackException
                ' Not UTF-8 (ANSI text, or a binary type not skipped above): read one character a
                ' byte, so every byte is written back as it was.
                sr.Close()
                sr = New IO.StreamReader(sFile, System.Text.Encoding.GetEncoding(28591), False)
                sFileIn = sr.ReadToEnd
            End Try
            ' The copy keeps the encoding read, byte order mark included.
            Dim enc As System.Text.Encoding = sr.CurrentEncoding
            sr.Close()

            sFileOut = DoReplace(sFileIn)

            Dim sNewFolder As String = tbCopyTo.Text
            If sNewFolder.EndsWith("\") = False Then sNewFolder &= "\"
            sNewFolder &= DoReplace(IO.Path.GetDirectoryName(sFile).Replace(":", ""))
            If sNewFolder.EndsWith("\") = False Then sNewFolder &= "\"


            If IO.File.Exists(sNewFolder & DoReplace(IO.Path.GetFileName(sFile))) Then
                IO.File.Delete(sNewFolder & DoReplace(IO.Path.GetFileName(sFile)))
            End If
            sNewFolder &= DoReplace(IO.Path.GetFileName(sFile))
            ' The copy is written with the encoding captured from the reader, after any old copy
            ' with the same replaced name has been deleted.
            Using swOut As New IO.StreamWriter(sNewFolder, False, enc)
                swOut.Write(sFileOut)
            End Using

        End If
        AddLog("Replacing file done:" & sFile)
        ' The log line is written for skipped files too.
        Return DoScan
    End Function

    ''' <summary>
    ''' Matches are found in upper-cased copies of both strings. The original-case text between
    ''' matches is kept, and each match is replaced by the replace text as typed. For example,
    ''' "FooBarfoo" with find "foo" and replace "X" gives matches at 0 and 6 and returns "XBarX".
    ''' The find text must not be empty, which DoReplaceInFolder checks before any run.
    ''' </summary>
    Private Function DoReplace(ByVal s As String) As String
        Dim sReplaceString As String
        Dim sFindString As String
        Dim sUpperString As String
        Dim nFound As Integer = 0
        sUpperString = s.ToUpper
        sFindString = tbToFind.Text.ToUpper
        sReplaceString = tbToReplace.Text

        Dim sNewString As String = ""
        Do
            Dim nStart As Integer = nFound
            nFound = sUpperString.IndexOf(sFindString, nFound)
            Dim sFirst As String
            If nFound >= 0 Then
                sFirst = s.Substring(nStart, nFound - nStart)
            Else
                sFirst = s.Substring(nStart)
            End If
            sNewString &= sFirst
            If nFound < 0 Then
                Exit Do
            End If
            ' Searching resumes after the match, so replacement text is never searched again.
            nFound = nFound + sFindString.Length
            sNewString &= sReplaceString
        Loop
        Return sNewString
    End Function

    Private Function ScanFolder(ByVal Folder As String) As String()
        Return IO.Directory.GetDirectories(Folder)
    End Function

    Private Sub AddLog(ByVal Message As String)
        ' The newest message goes first. Refresh and DoEvents let the list repaint during the long
        ' synchronous run.
        lbLog.Items.Insert(0, Message)
        lbLog.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub btnCopyTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyTo.Click
        Dim dr As DialogResult
        dr = fbdCopyToFolder.ShowDialog(Me)

        If dr = DialogResult.OK Then
            tbCopyTo.Text = fbdCopyToFolder.SelectedPath
        End If
    End Sub

    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        pContent.Enabled = False
        ' The entries are first copied to an array, then processed from the highest index down to
        ' 0, the same order UpdateBorders walks.
        Dim c(pContent.Controls.Count - 1) As FolderFromControl
        Dim cl As FolderFromControl
        Dim n As Integer = 0
        For Each cl In pContent.Controls
            c(n) = cl
            n = n + 1
        Next
        For n = c.Length - 1 To 0 Step -1
            DoReplaceInFolder(c(n).tbFolder.Text)
        Next
        pContent.Enabled = True
    End Sub
End Class
