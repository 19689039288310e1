' Lets the user fill a text box with a folder path from a folder browser dialog, clear it, or
' request a replacement. The pick and clear handlers share LastRaisedEmpty, so IsFilled and
' IsEmpty fire only when the box switches between empty and filled.
Partial Public Class FolderFromControl
    Public Event IsFilled(ByVal sender As FolderFromControl)
    Public Event IsEmpty(ByVal sender As FolderFromControl)
    Public Event IsReplacing(ByVal sender As FolderFromControl)
    ''' <summary>
    ''' Starts True, so the first non-empty pick raises IsFilled and clearing an untouched control
    ''' raises nothing.
    ''' </summary>
    Private LastRaisedEmpty As Boolean = True
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#Region " Click "
    Private Sub btnChoice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChoice.Click
        Dim res As DialogResult = fbdFindFolders.ShowDialog(Me)
        If res = DialogResult.OK Then
            tbFolder.Text = fbdFindFolders.SelectedPath
        End If
        ' Runs even after Cancel, which keeps the earlier text, so cancelling on an empty box
        ' raises no event.
        If tbFolder.Text.Length = 0 Then
            If LastRaisedEmpty = False Then
                RaiseEvent IsEmpty(Me)
            End If
            LastRaisedEmpty = True
        Else
            If LastRaisedEmpty = True Then
                RaiseEvent IsFilled(Me)
            End If
            LastRaisedEmpty = False
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        tbFolder.Text = ""
        ' The text was just cleared, so only the empty branch can run, and IsEmpty fires only if a
        ' path was there.
        If tbFolder.Text.Length = 0 Then
            If LastRaisedEmpty = False Then
                RaiseEvent IsEmpty(Me)
            End If
            LastRaisedEmpty = True
        Else
            If LastRaisedEmpty = True Then
                RaiseEvent IsFilled(Me)
            End If
            LastRaisedEmpty = False
        End If
    End Sub

    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        RaiseEvent IsReplacing(Me)
    End Sub
#End Region

End Class
