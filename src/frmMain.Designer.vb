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
        Me.SelectGTLPathButton = New System.Windows.Forms.Button
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DippadaiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Advancedbtn = New System.Windows.Forms.Button
        Me.CarNumberPic = New System.Windows.Forms.PictureBox
        Me.CarBox = New System.Windows.Forms.Panel
        Me.rtfbModInfo = New System.Windows.Forms.RichTextBox
        Me.lblClasses = New System.Windows.Forms.Label
        Me.StatClasses = New System.Windows.Forms.Label
        Me.lblCarNumber = New System.Windows.Forms.Label
        Me.StatNumber = New System.Windows.Forms.Label
        Me.lblCarName = New System.Windows.Forms.Label
        Me.grpAdvancedTools = New System.Windows.Forms.GroupBox
        Me.btnFileStructScan = New System.Windows.Forms.Button
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.SelectGTR2PathButton = New System.Windows.Forms.Button
        Me.Settingsbtn = New System.Windows.Forms.Button
        Me.btnEasyCarInstall = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpPresets = New System.Windows.Forms.GroupBox
        Me.btnSavePreset = New System.Windows.Forms.Button
        Me.btnLoadPreset = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPresetName = New System.Windows.Forms.ComboBox
        Me.cmbPresetGame = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.CarNumberPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CarBox.SuspendLayout()
        Me.grpAdvancedTools.SuspendLayout()
        Me.grpPresets.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectGTLPathButton
        '
        Me.SelectGTLPathButton.Location = New System.Drawing.Point(178, 467)
        Me.SelectGTLPathButton.Name = "SelectGTLPathButton"
        Me.SelectGTLPathButton.Size = New System.Drawing.Size(34, 23)
        Me.SelectGTLPathButton.TabIndex = 2
        Me.SelectGTLPathButton.Text = "Select GTL Path"
        Me.SelectGTLPathButton.UseVisualStyleBackColor = True
        Me.SelectGTLPathButton.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Window
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.Location = New System.Drawing.Point(12, 70)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(188, 391)
        Me.TreeView1.TabIndex = 3
        Me.TreeView1.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DippadaiToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(126, 26)
        '
        'DippadaiToolStripMenuItem
        '
        Me.DippadaiToolStripMenuItem.Name = "DippadaiToolStripMenuItem"
        Me.DippadaiToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.DippadaiToolStripMenuItem.Text = "dippadai"
        '
        'Advancedbtn
        '
        Me.Advancedbtn.Location = New System.Drawing.Point(270, 438)
        Me.Advancedbtn.Name = "Advancedbtn"
        Me.Advancedbtn.Size = New System.Drawing.Size(117, 23)
        Me.Advancedbtn.TabIndex = 5
        Me.Advancedbtn.Text = "Advanced Tools --->"
        Me.Advancedbtn.UseVisualStyleBackColor = True
        Me.Advancedbtn.Visible = False
        '
        'CarNumberPic
        '
        Me.CarNumberPic.BackColor = System.Drawing.Color.Black
        Me.CarNumberPic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarNumberPic.Location = New System.Drawing.Point(13, 9)
        Me.CarNumberPic.Name = "CarNumberPic"
        Me.CarNumberPic.Size = New System.Drawing.Size(70, 66)
        Me.CarNumberPic.TabIndex = 6
        Me.CarNumberPic.TabStop = False
        '
        'CarBox
        '
        Me.CarBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CarBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.CarBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarBox.Controls.Add(Me.rtfbModInfo)
        Me.CarBox.Controls.Add(Me.lblClasses)
        Me.CarBox.Controls.Add(Me.StatClasses)
        Me.CarBox.Controls.Add(Me.lblCarNumber)
        Me.CarBox.Controls.Add(Me.StatNumber)
        Me.CarBox.Controls.Add(Me.lblCarName)
        Me.CarBox.Controls.Add(Me.CarNumberPic)
        Me.CarBox.Location = New System.Drawing.Point(206, 69)
        Me.CarBox.Name = "CarBox"
        Me.CarBox.Size = New System.Drawing.Size(359, 392)
        Me.CarBox.TabIndex = 7
        '
        'rtfbModInfo
        '
        Me.rtfbModInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtfbModInfo.BackColor = System.Drawing.SystemColors.Control
        Me.rtfbModInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfbModInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtfbModInfo.Location = New System.Drawing.Point(11, 103)
        Me.rtfbModInfo.Name = "rtfbModInfo"
        Me.rtfbModInfo.ReadOnly = True
        Me.rtfbModInfo.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtfbModInfo.ShortcutsEnabled = False
        Me.rtfbModInfo.Size = New System.Drawing.Size(338, 273)
        Me.rtfbModInfo.TabIndex = 12
        Me.rtfbModInfo.Text = ""
        '
        'lblClasses
        '
        Me.lblClasses.AutoSize = True
        Me.lblClasses.Font = New System.Drawing.Font("Lucida Sans", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClasses.Location = New System.Drawing.Point(88, 82)
        Me.lblClasses.Name = "lblClasses"
        Me.lblClasses.Size = New System.Drawing.Size(44, 18)
        Me.lblClasses.TabIndex = 11
        Me.lblClasses.Text = "xxxx"
        Me.lblClasses.Visible = False
        '
        'StatClasses
        '
        Me.StatClasses.AutoSize = True
        Me.StatClasses.Font = New System.Drawing.Font("Lucida Sans", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatClasses.Location = New System.Drawing.Point(10, 82)
        Me.StatClasses.Name = "StatClasses"
        Me.StatClasses.Size = New System.Drawing.Size(72, 18)
        Me.StatClasses.TabIndex = 10
        Me.StatClasses.Text = "Classes:"
        Me.StatClasses.Visible = False
        '
        'lblCarNumber
        '
        Me.lblCarNumber.AutoSize = True
        Me.lblCarNumber.Font = New System.Drawing.Font("Lucida Sans", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarNumber.Location = New System.Drawing.Point(257, 53)
        Me.lblCarNumber.Name = "lblCarNumber"
        Me.lblCarNumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCarNumber.Size = New System.Drawing.Size(41, 18)
        Me.lblCarNumber.TabIndex = 9
        Me.lblCarNumber.Text = "N/A"
        Me.lblCarNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCarNumber.Visible = False
        '
        'StatNumber
        '
        Me.StatNumber.AutoSize = True
        Me.StatNumber.Font = New System.Drawing.Font("Lucida Sans", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatNumber.Location = New System.Drawing.Point(92, 53)
        Me.StatNumber.Name = "StatNumber"
        Me.StatNumber.Size = New System.Drawing.Size(0, 18)
        Me.StatNumber.TabIndex = 8
        Me.StatNumber.Tag = "Number Code:"
        Me.StatNumber.Visible = False
        '
        'lblCarName
        '
        Me.lblCarName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCarName.AutoSize = True
        Me.lblCarName.Font = New System.Drawing.Font("Impact", 18.0!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarName.ForeColor = System.Drawing.Color.DarkOliveGreen
        Me.lblCarName.Location = New System.Drawing.Point(83, 9)
        Me.lblCarName.MaximumSize = New System.Drawing.Size(0, 34)
        Me.lblCarName.MinimumSize = New System.Drawing.Size(0, 34)
        Me.lblCarName.Name = "lblCarName"
        Me.lblCarName.Size = New System.Drawing.Size(0, 34)
        Me.lblCarName.TabIndex = 7
        Me.lblCarName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpAdvancedTools
        '
        Me.grpAdvancedTools.Controls.Add(Me.btnFileStructScan)
        Me.grpAdvancedTools.Controls.Add(Me.txtLog)
        Me.grpAdvancedTools.Location = New System.Drawing.Point(417, 12)
        Me.grpAdvancedTools.Name = "grpAdvancedTools"
        Me.grpAdvancedTools.Size = New System.Drawing.Size(326, 449)
        Me.grpAdvancedTools.TabIndex = 8
        Me.grpAdvancedTools.TabStop = False
        Me.grpAdvancedTools.Text = "Advanced Tools"
        Me.grpAdvancedTools.Visible = False
        '
        'btnFileStructScan
        '
        Me.btnFileStructScan.Location = New System.Drawing.Point(6, 426)
        Me.btnFileStructScan.Name = "btnFileStructScan"
        Me.btnFileStructScan.Size = New System.Drawing.Size(142, 23)
        Me.btnFileStructScan.TabIndex = 1
        Me.btnFileStructScan.Text = "File Structure Scan"
        Me.btnFileStructScan.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(6, 20)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(314, 392)
        Me.txtLog.TabIndex = 0
        '
        'SelectGTR2PathButton
        '
        Me.SelectGTR2PathButton.Location = New System.Drawing.Point(218, 467)
        Me.SelectGTR2PathButton.Name = "SelectGTR2PathButton"
        Me.SelectGTR2PathButton.Size = New System.Drawing.Size(34, 23)
        Me.SelectGTR2PathButton.TabIndex = 9
        Me.SelectGTR2PathButton.Text = "Select GTR2 Path"
        Me.SelectGTR2PathButton.UseVisualStyleBackColor = True
        Me.SelectGTR2PathButton.Visible = False
        '
        'Settingsbtn
        '
        Me.Settingsbtn.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Settingsbtn.Location = New System.Drawing.Point(460, 467)
        Me.Settingsbtn.Name = "Settingsbtn"
        Me.Settingsbtn.Size = New System.Drawing.Size(105, 23)
        Me.Settingsbtn.TabIndex = 10
        Me.Settingsbtn.Text = "Settings"
        Me.Settingsbtn.UseVisualStyleBackColor = True
        '
        'btnEasyCarInstall
        '
        Me.btnEasyCarInstall.Location = New System.Drawing.Point(12, 467)
        Me.btnEasyCarInstall.Name = "btnEasyCarInstall"
        Me.btnEasyCarInstall.Size = New System.Drawing.Size(106, 23)
        Me.btnEasyCarInstall.TabIndex = 12
        Me.btnEasyCarInstall.Text = "EasyCar Install"
        Me.btnEasyCarInstall.UseVisualStyleBackColor = True
        Me.btnEasyCarInstall.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Car Tree View"
        '
        'grpPresets
        '
        Me.grpPresets.Controls.Add(Me.btnSavePreset)
        Me.grpPresets.Controls.Add(Me.btnLoadPreset)
        Me.grpPresets.Controls.Add(Me.Label3)
        Me.grpPresets.Controls.Add(Me.cmbPresetName)
        Me.grpPresets.Controls.Add(Me.cmbPresetGame)
        Me.grpPresets.Controls.Add(Me.Label2)
        Me.grpPresets.Location = New System.Drawing.Point(12, 3)
        Me.grpPresets.Name = "grpPresets"
        Me.grpPresets.Size = New System.Drawing.Size(553, 48)
        Me.grpPresets.TabIndex = 13
        Me.grpPresets.TabStop = False
        Me.grpPresets.Text = "Presets"
        '
        'btnSavePreset
        '
        Me.btnSavePreset.Location = New System.Drawing.Point(469, 15)
        Me.btnSavePreset.Name = "btnSavePreset"
        Me.btnSavePreset.Size = New System.Drawing.Size(75, 23)
        Me.btnSavePreset.TabIndex = 5
        Me.btnSavePreset.Text = "Save As"
        Me.btnSavePreset.UseVisualStyleBackColor = True
        '
        'btnLoadPreset
        '
        Me.btnLoadPreset.Enabled = False
        Me.btnLoadPreset.Location = New System.Drawing.Point(388, 15)
        Me.btnLoadPreset.Name = "btnLoadPreset"
        Me.btnLoadPreset.Size = New System.Drawing.Size(75, 23)
        Me.btnLoadPreset.TabIndex = 4
        Me.btnLoadPreset.Text = "Load"
        Me.btnLoadPreset.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(174, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Preset"
        '
        'cmbPresetName
        '
        Me.cmbPresetName.FormattingEnabled = True
        Me.cmbPresetName.Location = New System.Drawing.Point(217, 17)
        Me.cmbPresetName.Name = "cmbPresetName"
        Me.cmbPresetName.Size = New System.Drawing.Size(165, 21)
        Me.cmbPresetName.TabIndex = 2
        '
        'cmbPresetGame
        '
        Me.cmbPresetGame.FormattingEnabled = True
        Me.cmbPresetGame.Location = New System.Drawing.Point(47, 17)
        Me.cmbPresetGame.Name = "cmbPresetGame"
        Me.cmbPresetGame.Size = New System.Drawing.Size(121, 21)
        Me.cmbPresetGame.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Game"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 499)
        Me.Controls.Add(Me.grpPresets)
        Me.Controls.Add(Me.Settingsbtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CarBox)
        Me.Controls.Add(Me.btnEasyCarInstall)
        Me.Controls.Add(Me.SelectGTR2PathButton)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Advancedbtn)
        Me.Controls.Add(Me.SelectGTLPathButton)
        Me.Controls.Add(Me.grpAdvancedTools)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 526)
        Me.MinimumSize = New System.Drawing.Size(576, 526)
        Me.Name = "frmMain"
        Me.Text = "ObbeZa GTL Car Selector 1.0"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.CarNumberPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CarBox.ResumeLayout(False)
        Me.CarBox.PerformLayout()
        Me.grpAdvancedTools.ResumeLayout(False)
        Me.grpAdvancedTools.PerformLayout()
        Me.grpPresets.ResumeLayout(False)
        Me.grpPresets.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectGTLPathButton As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Advancedbtn As System.Windows.Forms.Button
    Friend WithEvents CarNumberPic As System.Windows.Forms.PictureBox
    Friend WithEvents CarBox As System.Windows.Forms.Panel
    Friend WithEvents StatNumber As System.Windows.Forms.Label
    Friend WithEvents lblCarName As System.Windows.Forms.Label
    Friend WithEvents lblCarNumber As System.Windows.Forms.Label
    Friend WithEvents StatClasses As System.Windows.Forms.Label
    Friend WithEvents lblClasses As System.Windows.Forms.Label
    Friend WithEvents grpAdvancedTools As System.Windows.Forms.GroupBox
    Friend WithEvents btnFileStructScan As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents SelectGTR2PathButton As System.Windows.Forms.Button
    Friend WithEvents Settingsbtn As System.Windows.Forms.Button
    Friend WithEvents btnEasyCarInstall As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DippadaiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpPresets As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPresetName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPresetGame As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSavePreset As System.Windows.Forms.Button
    Friend WithEvents btnLoadPreset As System.Windows.Forms.Button
    Friend WithEvents rtfbModInfo As System.Windows.Forms.RichTextBox

End Class
