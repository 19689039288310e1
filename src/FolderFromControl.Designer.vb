Partial Public Class FolderFromControl
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pContent As Compona.Windows.Forms.PanelControl
    Friend WithEvents tbFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnChoice As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents fbdFindFolders As System.Windows.Forms.FolderBrowserDialog
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pContent = New Compona.Windows.Forms.PanelControl
        Me.btnReplace = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnChoice = New System.Windows.Forms.Button
        Me.tbFolder = New System.Windows.Forms.TextBox
        Me.fbdFindFolders = New System.Windows.Forms.FolderBrowserDialog
        Me.pContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'pContent
        '
        Me.pContent.BackColor = System.Drawing.SystemColors.Control
        Me.pContent.BorderColor = System.Drawing.Color.Black
        Me.pContent.BorderStyle = Compona.Windows.Forms.BorderStyle.FixedToolWindow
        Me.pContent.Controls.Add(Me.btnReplace)
        Me.pContent.Controls.Add(Me.btnRemove)
        Me.pContent.Controls.Add(Me.btnChoice)
        Me.pContent.Controls.Add(Me.tbFolder)
        Me.pContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pContent.DockPadding.All = 5
        Me.pContent.Location = New System.Drawing.Point(5, 0)
        Me.pContent.Name = "pContent"
        Me.pContent.Size = New System.Drawing.Size(229, 75)
        Me.pContent.TabIndex = 2
        '
        'btnReplace
        '
        Me.btnReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplace.Location = New System.Drawing.Point(151, 32)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(64, 24)
        Me.btnReplace.TabIndex = 5
        Me.btnReplace.Text = "Replace"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(63, 32)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(89, 24)
        Me.btnRemove.TabIndex = 6
        Me.btnRemove.Text = "Remove"
        '
        'btnChoice
        '
        Me.btnChoice.Location = New System.Drawing.Point(5, 32)
        Me.btnChoice.Name = "btnChoice"
        Me.btnChoice.Size = New System.Drawing.Size(59, 24)
        Me.btnChoice.TabIndex = 3
        Me.btnChoice.Text = "..."
        '
        'tbFolder
        '
        Me.tbFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbFolder.Enabled = False
        Me.tbFolder.Location = New System.Drawing.Point(5, 5)
        Me.tbFolder.Name = "tbFolder"
        Me.tbFolder.Size = New System.Drawing.Size(215, 20)
        Me.tbFolder.TabIndex = 2
        Me.tbFolder.Text = ""
        '
        'fbdFindFolders
        '
        Me.fbdFindFolders.Description = "Find the folder you want to search in"
        Me.fbdFindFolders.ShowNewFolderButton = False
        '
        'FolderFromControl
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Controls.Add(Me.pContent)
        Me.DockPadding.Bottom = 5
        Me.DockPadding.Left = 5
        Me.DockPadding.Right = 5
        Me.Name = "FolderFromControl"
        Me.Size = New System.Drawing.Size(239, 80)
        Me.pContent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
