Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents fbdCopyToFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pContent As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pC As System.Windows.Forms.Panel
    Friend WithEvents pCTop As Compona.Windows.Forms.PanelControl
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pCBottom As Compona.Windows.Forms.PanelControl
    Friend WithEvents lbLog As System.Windows.Forms.ListBox
    Friend WithEvents btnCopyTo As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents tbCopyTo As Compona.Windows.Forms.TextEditControl
    Friend WithEvents tbToFind As Compona.Windows.Forms.TextEditControl
    Friend WithEvents tbToReplace As Compona.Windows.Forms.TextEditControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.fbdCopyToFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.pContent = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pC = New System.Windows.Forms.Panel
        Me.pCBottom = New Compona.Windows.Forms.PanelControl
        Me.lbLog = New System.Windows.Forms.ListBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.pCTop = New Compona.Windows.Forms.PanelControl
        Me.btnReplace = New System.Windows.Forms.Button
        Me.btnCopyTo = New System.Windows.Forms.Button
        Me.tbCopyTo = New Compona.Windows.Forms.TextEditControl
        Me.tbToFind = New Compona.Windows.Forms.TextEditControl
        Me.tbToReplace = New Compona.Windows.Forms.TextEditControl
        Me.pC.SuspendLayout()
        Me.pCBottom.SuspendLayout()
        Me.pCTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'fbdCopyToFolder
        '
        Me.fbdCopyToFolder.Description = "Find the folder you want to copy to"
        '
        'pContent
        '
        Me.pContent.AutoScroll = True
        Me.pContent.AutoScrollMinSize = New System.Drawing.Size(210, 0)
        Me.pContent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pContent.Dock = System.Windows.Forms.DockStyle.Left
        Me.pContent.Location = New System.Drawing.Point(8, 8)
        Me.pContent.Name = "pContent"
        Me.pContent.Size = New System.Drawing.Size(240, 405)
        Me.pContent.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(248, 8)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 405)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'pC
        '
        Me.pC.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pC.Controls.Add(Me.pCBottom)
        Me.pC.Controls.Add(Me.Splitter2)
        Me.pC.Controls.Add(Me.pCTop)
        Me.pC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pC.DockPadding.All = 5
        Me.pC.Location = New System.Drawing.Point(252, 8)
        Me.pC.Name = "pC"
        Me.pC.Size = New System.Drawing.Size(324, 405)
        Me.pC.TabIndex = 2
        '
        'pCBottom
        '
        Me.pCBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pCBottom.BorderColor = System.Drawing.SystemColors.Control
        Me.pCBottom.BorderStyle = Compona.Windows.Forms.BorderStyle.FixedSingle
        Me.pCBottom.Controls.Add(Me.lbLog)
        Me.pCBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pCBottom.DockPadding.All = 5
        Me.pCBottom.Location = New System.Drawing.Point(5, 149)
        Me.pCBottom.Name = "pCBottom"
        Me.pCBottom.Size = New System.Drawing.Size(310, 247)
        Me.pCBottom.TabIndex = 5
        '
        'lbLog
        '
        Me.lbLog.BackColor = System.Drawing.SystemColors.Control
        Me.lbLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbLog.Location = New System.Drawing.Point(5, 5)
        Me.lbLog.Name = "lbLog"
        Me.lbLog.Size = New System.Drawing.Size(296, 225)
        Me.lbLog.TabIndex = 0
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(5, 144)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(310, 5)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'pCTop
        '
        Me.pCTop.BackColor = System.Drawing.SystemColors.Control
        Me.pCTop.BorderColor = System.Drawing.SystemColors.Control
        Me.pCTop.BorderStyle = Compona.Windows.Forms.BorderStyle.FixedSingle
        Me.pCTop.Controls.Add(Me.tbToReplace)
        Me.pCTop.Controls.Add(Me.tbToFind)
        Me.pCTop.Controls.Add(Me.btnReplace)
        Me.pCTop.Controls.Add(Me.btnCopyTo)
        Me.pCTop.Controls.Add(Me.tbCopyTo)
        Me.pCTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pCTop.DockPadding.All = 5
        Me.pCTop.Location = New System.Drawing.Point(5, 5)
        Me.pCTop.Name = "pCTop"
        Me.pCTop.Size = New System.Drawing.Size(310, 139)
        Me.pCTop.TabIndex = 0
        '
        'btnReplace
        '
        Me.btnReplace.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnReplace.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReplace.Location = New System.Drawing.Point(229, 23)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(72, 107)
        Me.btnReplace.TabIndex = 2
        Me.btnReplace.Text = "Replace"
        '
        'btnCopyTo
        '
        Me.btnCopyTo.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCopyTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCopyTo.Location = New System.Drawing.Point(5, 23)
        Me.btnCopyTo.Name = "btnCopyTo"
        Me.btnCopyTo.Size = New System.Drawing.Size(72, 107)
        Me.btnCopyTo.TabIndex = 1
        Me.btnCopyTo.Text = "..."
        '
        'tbCopyTo
        '
        Me.tbCopyTo.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.tbCopyTo.BorderStyle = Compona.Windows.Forms.BorderStyle.Sunken
        Me.tbCopyTo.ButtonColor = System.Drawing.SystemColors.Control
        Me.tbCopyTo.CustomBorder = True
        Me.tbCopyTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbCopyTo.Enabled = False
        Me.tbCopyTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbCopyTo.ImageAlign = Compona.Windows.Forms.ImageAlign.MiddleLeft
        Me.tbCopyTo.Location = New System.Drawing.Point(5, 5)
        Me.tbCopyTo.MaxLength = 32767
        Me.tbCopyTo.Multiline = False
        Me.tbCopyTo.Name = "tbCopyTo"
        Me.tbCopyTo.ReadOnly = False
        Me.tbCopyTo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbCopyTo.Size = New System.Drawing.Size(296, 18)
        Me.tbCopyTo.Style = Compona.Drawing.ControlPaint.ControlStyle.Flat
        Me.tbCopyTo.TabIndex = 3
        Me.tbCopyTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbCopyTo.TextAreaEnabled = True
        '
        'tbToFind
        '
        Me.tbToFind.BorderColor = System.Drawing.SystemColors.Control
        Me.tbToFind.BorderStyle = Compona.Windows.Forms.BorderStyle.Sunken
        Me.tbToFind.ButtonColor = System.Drawing.SystemColors.Control
        Me.tbToFind.CustomBorder = True
        Me.tbToFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbToFind.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbToFind.ImageAlign = Compona.Windows.Forms.ImageAlign.MiddleLeft
        Me.tbToFind.Location = New System.Drawing.Point(77, 23)
        Me.tbToFind.MaxLength = 32767
        Me.tbToFind.Multiline = False
        Me.tbToFind.Name = "tbToFind"
        Me.tbToFind.ReadOnly = False
        Me.tbToFind.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbToFind.Size = New System.Drawing.Size(152, 18)
        Me.tbToFind.Style = Compona.Drawing.ControlPaint.ControlStyle.Flat
        Me.tbToFind.TabIndex = 4
        Me.tbToFind.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbToFind.TextAreaEnabled = True
        '
        'tbToReplace
        '
        Me.tbToReplace.BorderColor = System.Drawing.SystemColors.Control
        Me.tbToReplace.BorderStyle = Compona.Windows.Forms.BorderStyle.Sunken
        Me.tbToReplace.ButtonColor = System.Drawing.SystemColors.Control
        Me.tbToReplace.CustomBorder = True
        Me.tbToReplace.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbToReplace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbToReplace.ImageAlign = Compona.Windows.Forms.ImageAlign.MiddleLeft
        Me.tbToReplace.Location = New System.Drawing.Point(77, 41)
        Me.tbToReplace.MaxLength = 32767
        Me.tbToReplace.Multiline = False
        Me.tbToReplace.Name = "tbToReplace"
        Me.tbToReplace.ReadOnly = False
        Me.tbToReplace.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tbToReplace.Size = New System.Drawing.Size(152, 18)
        Me.tbToReplace.Style = Compona.Drawing.ControlPaint.ControlStyle.Flat
        Me.tbToReplace.TabIndex = 5
        Me.tbToReplace.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tbToReplace.TextAreaEnabled = True
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 421)
        Me.Controls.Add(Me.pC)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pContent)
        Me.DockPadding.All = 8
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Global Renamer"
        Me.pC.ResumeLayout(False)
        Me.pCBottom.ResumeLayout(False)
        Me.pCTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
