<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmeBook
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.fldPublishFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPublishFolder = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnGetCommandLine = New System.Windows.Forms.Button()
        Me.chkIncludeIndex = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkEPUBUseAITCSS = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(463, 205)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 20)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(382, 205)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(75, 20)
        Me.btnGenerate.TabIndex = 5
        Me.btnGenerate.Text = "Generate eBooks"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Author-it Publish Folder:"
        '
        'txtPublishFolder
        '
        Me.txtPublishFolder.Location = New System.Drawing.Point(139, 17)
        Me.txtPublishFolder.Name = "txtPublishFolder"
        Me.txtPublishFolder.Size = New System.Drawing.Size(318, 20)
        Me.txtPublishFolder.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(463, 14)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnGetCommandLine
        '
        Me.btnGetCommandLine.Location = New System.Drawing.Point(18, 204)
        Me.btnGetCommandLine.Name = "btnGetCommandLine"
        Me.btnGetCommandLine.Size = New System.Drawing.Size(114, 23)
        Me.btnGetCommandLine.TabIndex = 7
        Me.btnGetCommandLine.Text = "Get Command Line"
        Me.btnGetCommandLine.UseVisualStyleBackColor = True
        '
        'chkIncludeIndex
        '
        Me.chkIncludeIndex.AutoSize = True
        Me.chkIncludeIndex.Location = New System.Drawing.Point(139, 66)
        Me.chkIncludeIndex.Name = "chkIncludeIndex"
        Me.chkIncludeIndex.Size = New System.Drawing.Size(95, 17)
        Me.chkIncludeIndex.TabIndex = 15
        Me.chkIncludeIndex.Text = "Include index?"
        Me.chkIncludeIndex.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBox1.Image = My.Resources.Resources.help
        Me.PictureBox1.Location = New System.Drawing.Point(314, 43)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(15, 17)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'chkEPUBUseAITCSS
        '
        Me.chkEPUBUseAITCSS.AutoSize = True
        Me.chkEPUBUseAITCSS.Checked = True
        Me.chkEPUBUseAITCSS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEPUBUseAITCSS.Location = New System.Drawing.Point(139, 43)
        Me.chkEPUBUseAITCSS.Name = "chkEPUBUseAITCSS"
        Me.chkEPUBUseAITCSS.Size = New System.Drawing.Size(169, 17)
        Me.chkEPUBUseAITCSS.TabIndex = 0
        Me.chkEPUBUseAITCSS.Text = "Use Author-it's stylesheet.css?"
        Me.chkEPUBUseAITCSS.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(15, 178)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(29, 13)
        Me.LinkLabel1.TabIndex = 16
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help"
        '
        'frmeBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 246)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkIncludeIndex)
        Me.Controls.Add(Me.chkEPUBUseAITCSS)
        Me.Controls.Add(Me.btnGetCommandLine)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtPublishFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.btnClose)
        Me.MaximumSize = New System.Drawing.Size(576, 285)
        Me.MinimumSize = New System.Drawing.Size(576, 285)
        Me.Name = "frmeBook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmeBook"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents fldPublishFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPublishFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnGetCommandLine As System.Windows.Forms.Button
    Friend WithEvents chkEPUBUseAITCSS As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkIncludeIndex As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
