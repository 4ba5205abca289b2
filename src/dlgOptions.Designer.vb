<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOptions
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDebugLevel = New System.Windows.Forms.NumericUpDown()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.lblAppEdition = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBrowseLogFolder = New System.Windows.Forms.Button()
        Me.txtLogFolder = New System.Windows.Forms.TextBox()
        Me.dlgLogFolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnClearSettings = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.txtDebugLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(271, 84)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 8
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 9
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Debug Level:"
        '
        'txtDebugLevel
        '
        Me.txtDebugLevel.Location = New System.Drawing.Point(91, 38)
        Me.txtDebugLevel.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtDebugLevel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDebugLevel.Name = "txtDebugLevel"
        Me.txtDebugLevel.Size = New System.Drawing.Size(37, 20)
        Me.txtDebugLevel.TabIndex = 6
        Me.txtDebugLevel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(8, 87)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 7
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'lblAppEdition
        '
        Me.lblAppEdition.AutoSize = True
        Me.lblAppEdition.Location = New System.Drawing.Point(330, 40)
        Me.lblAppEdition.Name = "lblAppEdition"
        Me.lblAppEdition.Size = New System.Drawing.Size(0, 13)
        Me.lblAppEdition.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Log Folder:"
        '
        'btnBrowseLogFolder
        '
        Me.btnBrowseLogFolder.Location = New System.Drawing.Point(329, 10)
        Me.btnBrowseLogFolder.Name = "btnBrowseLogFolder"
        Me.btnBrowseLogFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseLogFolder.TabIndex = 5
        Me.btnBrowseLogFolder.Text = "Browse..."
        Me.btnBrowseLogFolder.UseVisualStyleBackColor = True
        '
        'txtLogFolder
        '
        Me.txtLogFolder.Location = New System.Drawing.Point(91, 12)
        Me.txtLogFolder.Name = "txtLogFolder"
        Me.txtLogFolder.Size = New System.Drawing.Size(232, 20)
        Me.txtLogFolder.TabIndex = 4
        '
        'dlgLogFolderBrowser
        '
        '
        'btnClearSettings
        '
        Me.btnClearSettings.Location = New System.Drawing.Point(89, 87)
        Me.btnClearSettings.Name = "btnClearSettings"
        Me.btnClearSettings.Size = New System.Drawing.Size(84, 23)
        Me.btnClearSettings.TabIndex = 19
        Me.btnClearSettings.Text = "Clear Settings"
        Me.btnClearSettings.UseVisualStyleBackColor = True
        '
        'dlgOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 125)
        Me.Controls.Add(Me.btnClearSettings)
        Me.Controls.Add(Me.txtLogFolder)
        Me.Controls.Add(Me.btnBrowseLogFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblAppEdition)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.txtDebugLevel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(457, 164)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(457, 164)
        Me.Name = "dlgOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.txtDebugLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDebugLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents lblAppEdition As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseLogFolder As System.Windows.Forms.Button
    Friend WithEvents txtLogFolder As System.Windows.Forms.TextBox
    Friend WithEvents dlgLogFolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnClearSettings As System.Windows.Forms.Button
End Class
