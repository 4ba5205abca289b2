<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProgramOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateEBookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateMobileHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.AuthoiITKBweblinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewAgreementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FindLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tbsJobs = New System.Windows.Forms.BindingSource(Me.components)
        Me.ctxJobs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GenerateCommandLineToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GenerateBatchFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dlgSaveAs = New System.Windows.Forms.SaveFileDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.pnlCreateEPub = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LicenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain.SuspendLayout()
        CType(Me.tbsJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxJobs.SuspendLayout()
        Me.pnlCreateEPub.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(623, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramOptionsToolStripMenuItem, Me.LicenceToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ProgramOptionsToolStripMenuItem
        '
        Me.ProgramOptionsToolStripMenuItem.Name = "ProgramOptionsToolStripMenuItem"
        Me.ProgramOptionsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ProgramOptionsToolStripMenuItem.Text = "&Program options..."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'ToolsStripMenuItem
        '
        Me.ToolsStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateEBookToolStripMenuItem, Me.CreateMobileHelpToolStripMenuItem})
        Me.ToolsStripMenuItem.Name = "ToolsStripMenuItem"
        Me.ToolsStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsStripMenuItem.Text = "&Tools"
        '
        'CreateEBookToolStripMenuItem
        '
        Me.CreateEBookToolStripMenuItem.Name = "CreateEBookToolStripMenuItem"
        Me.CreateEBookToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CreateEBookToolStripMenuItem.Text = "&Create ePUB eBook..."
        Me.CreateEBookToolStripMenuItem.Visible = False
        '
        'CreateMobileHelpToolStripMenuItem
        '
        Me.CreateMobileHelpToolStripMenuItem.Name = "CreateMobileHelpToolStripMenuItem"
        Me.CreateMobileHelpToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CreateMobileHelpToolStripMenuItem.Text = "Create &Mobile Help..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator2, Me.AuthoiITKBweblinkToolStripMenuItem, Me.ToolStripSeparator1, Me.ViewAgreementToolStripMenuItem, Me.FindLogFileToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ContentsToolStripMenuItem.Text = "Contents..."
        Me.ContentsToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'AuthoiITKBweblinkToolStripMenuItem
        '
        Me.AuthoiITKBweblinkToolStripMenuItem.Name = "AuthoiITKBweblinkToolStripMenuItem"
        Me.AuthoiITKBweblinkToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AuthoiITKBweblinkToolStripMenuItem.Text = "Get &Help... (web)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        'ViewAgreementToolStripMenuItem
        '
        Me.ViewAgreementToolStripMenuItem.Name = "ViewAgreementToolStripMenuItem"
        Me.ViewAgreementToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ViewAgreementToolStripMenuItem.Text = "&View agreement..."
        '
        'FindLogFileToolStripMenuItem
        '
        Me.FindLogFileToolStripMenuItem.Name = "FindLogFileToolStripMenuItem"
        Me.FindLogFileToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.FindLogFileToolStripMenuItem.Text = "&Find log file..."
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AboutToolStripMenuItem.Text = "A&bout..."
        '
        'ctxJobs
        '
        Me.ctxJobs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ViewToolStripMenuItem1, Me.RunToolStripMenuItem, Me.DeleteToolStripMenuItem1, Me.GenerateCommandLineToolStripMenuItem1, Me.GenerateBatchFileToolStripMenuItem})
        Me.ctxJobs.Name = "ctxJobs"
        Me.ctxJobs.Size = New System.Drawing.Size(216, 136)
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.NewToolStripMenuItem.Text = "New..."
        '
        'ViewToolStripMenuItem1
        '
        Me.ViewToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewToolStripMenuItem1.Name = "ViewToolStripMenuItem1"
        Me.ViewToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.ViewToolStripMenuItem1.Text = "View..."
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        Me.RunToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.RunToolStripMenuItem.Text = "Run"
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'GenerateCommandLineToolStripMenuItem1
        '
        Me.GenerateCommandLineToolStripMenuItem1.Name = "GenerateCommandLineToolStripMenuItem1"
        Me.GenerateCommandLineToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.GenerateCommandLineToolStripMenuItem1.Text = "Generate Command Line..."
        '
        'GenerateBatchFileToolStripMenuItem
        '
        Me.GenerateBatchFileToolStripMenuItem.Name = "GenerateBatchFileToolStripMenuItem"
        Me.GenerateBatchFileToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.GenerateBatchFileToolStripMenuItem.Text = "Generate Batch File..."
        '
        'dlgSaveAs
        '
        Me.dlgSaveAs.DefaultExt = "txt"
        Me.dlgSaveAs.FileName = "AuthorITCodes.txt"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "talnonia.chm"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Author-it Extras"
        '
        'pnlCreateEPub
        '
        Me.pnlCreateEPub.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCreateEPub.BackColor = System.Drawing.Color.White
        Me.pnlCreateEPub.Controls.Add(Me.Label1)
        Me.pnlCreateEPub.Controls.Add(Me.PictureBox1)
        Me.pnlCreateEPub.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlCreateEPub.Location = New System.Drawing.Point(139, 90)
        Me.pnlCreateEPub.Name = "pnlCreateEPub"
        Me.pnlCreateEPub.Size = New System.Drawing.Size(351, 169)
        Me.pnlCreateEPub.TabIndex = 7
        Me.pnlCreateEPub.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(126, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 37)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Create ePUB eBook"
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = CType(resources.GetObject("PictureBox1.ErrorImage"), System.Drawing.Image)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(13, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(94, 142)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'LicenceToolStripMenuItem
        '
        Me.LicenceToolStripMenuItem.Name = "LicenceToolStripMenuItem"
        Me.LicenceToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.LicenceToolStripMenuItem.Text = "&Licence..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(623, 353)
        Me.Controls.Add(Me.pnlCreateEPub)
        Me.Controls.Add(Me.mnuMain)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(522, 281)
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.tbsJobs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxJobs.ResumeLayout(False)
        Me.pnlCreateEPub.ResumeLayout(False)
        Me.pnlCreateEPub.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewAgreementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbsJobs As System.Windows.Forms.BindingSource
    Friend WithEvents ctxJobs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateCommandLineToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AuthoiITKBweblinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateBatchFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSaveAs As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProgramOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents CreateEBookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlCreateEPub As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CreateMobileHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
