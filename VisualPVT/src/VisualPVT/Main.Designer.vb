Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.leftSplit_ = New System.Windows.Forms.Splitter()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.oilTab_ = New System.Windows.Forms.TabPage()
        Me.oilGui_ = New VisualPVT.OilGui()
        Me.gasTab_ = New System.Windows.Forms.TabPage()
        Me.gasGui_ = New VisualPVT.GasGui()
        Me.waterTab_ = New System.Windows.Forms.TabPage()
        Me.waterGui_ = New VisualPVT.WaterGui()
        Me.pipeTab_ = New System.Windows.Forms.TabPage()
        Me.pipeGui_ = New VisualPVT.PipeGui()
        Me.btnNewCorr_ = New System.Windows.Forms.ToolStripButton()
        Me.btnImportCorr_ = New System.Windows.Forms.ToolStripButton()
        Me.btnUnits_ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.siteLink_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.checkUpdate_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEng_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRus_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBuy_ = New System.Windows.Forms.ToolStripButton()
        Me.toolStrip_ = New System.Windows.Forms.ToolStrip()
        Me.btnEditCorr_ = New System.Windows.Forms.ToolStripButton()
        Me.status_ = New System.Windows.Forms.StatusStrip()
        Me.statusLabel_ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1.SuspendLayout()
        Me.oilTab_.SuspendLayout()
        Me.gasTab_.SuspendLayout()
        Me.waterTab_.SuspendLayout()
        Me.pipeTab_.SuspendLayout()
        Me.toolStrip_.SuspendLayout()
        Me.status_.SuspendLayout()
        Me.SuspendLayout()
        '
        'leftSplit_
        '
        Me.leftSplit_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.leftSplit_.Location = New System.Drawing.Point(0, 46)
        Me.leftSplit_.Name = "leftSplit_"
        Me.leftSplit_.Size = New System.Drawing.Size(3, 566)
        Me.leftSplit_.TabIndex = 2
        Me.leftSplit_.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.oilTab_)
        Me.TabControl1.Controls.Add(Me.gasTab_)
        Me.TabControl1.Controls.Add(Me.waterTab_)
        Me.TabControl1.Controls.Add(Me.pipeTab_)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 46)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1266, 566)
        Me.TabControl1.TabIndex = 3
        '
        'oilTab_
        '
        Me.oilTab_.BackColor = System.Drawing.SystemColors.Control
        Me.oilTab_.Controls.Add(Me.oilGui_)
        Me.oilTab_.Location = New System.Drawing.Point(4, 22)
        Me.oilTab_.Name = "oilTab_"
        Me.oilTab_.Padding = New System.Windows.Forms.Padding(3)
        Me.oilTab_.Size = New System.Drawing.Size(1258, 540)
        Me.oilTab_.TabIndex = 0
        Me.oilTab_.Text = "Oil"
        '
        'oilGui_
        '
        Me.oilGui_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oilGui_.Location = New System.Drawing.Point(3, 3)
        Me.oilGui_.Name = "oilGui_"
        Me.oilGui_.Size = New System.Drawing.Size(1252, 534)
        Me.oilGui_.TabIndex = 0
        '
        'gasTab_
        '
        Me.gasTab_.Controls.Add(Me.gasGui_)
        Me.gasTab_.Location = New System.Drawing.Point(4, 22)
        Me.gasTab_.Name = "gasTab_"
        Me.gasTab_.Padding = New System.Windows.Forms.Padding(3)
        Me.gasTab_.Size = New System.Drawing.Size(1258, 540)
        Me.gasTab_.TabIndex = 1
        Me.gasTab_.Text = "Gas"
        Me.gasTab_.UseVisualStyleBackColor = True
        '
        'gasGui_
        '
        Me.gasGui_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gasGui_.Location = New System.Drawing.Point(3, 3)
        Me.gasGui_.Name = "gasGui_"
        Me.gasGui_.Size = New System.Drawing.Size(1252, 534)
        Me.gasGui_.TabIndex = 0
        '
        'waterTab_
        '
        Me.waterTab_.Controls.Add(Me.waterGui_)
        Me.waterTab_.Location = New System.Drawing.Point(4, 22)
        Me.waterTab_.Name = "waterTab_"
        Me.waterTab_.Padding = New System.Windows.Forms.Padding(3)
        Me.waterTab_.Size = New System.Drawing.Size(1258, 540)
        Me.waterTab_.TabIndex = 2
        Me.waterTab_.Text = "Water"
        Me.waterTab_.UseVisualStyleBackColor = True
        '
        'waterGui_
        '
        Me.waterGui_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.waterGui_.Location = New System.Drawing.Point(3, 3)
        Me.waterGui_.Name = "waterGui_"
        Me.waterGui_.Size = New System.Drawing.Size(1252, 534)
        Me.waterGui_.TabIndex = 0
        '
        'pipeTab_
        '
        Me.pipeTab_.Controls.Add(Me.pipeGui_)
        Me.pipeTab_.Location = New System.Drawing.Point(4, 22)
        Me.pipeTab_.Name = "pipeTab_"
        Me.pipeTab_.Padding = New System.Windows.Forms.Padding(3)
        Me.pipeTab_.Size = New System.Drawing.Size(1258, 540)
        Me.pipeTab_.TabIndex = 3
        Me.pipeTab_.Text = "PVT Calculator"
        Me.pipeTab_.UseVisualStyleBackColor = True
        '
        'pipeGui_
        '
        Me.pipeGui_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pipeGui_.Location = New System.Drawing.Point(3, 3)
        Me.pipeGui_.Name = "pipeGui_"
        Me.pipeGui_.Size = New System.Drawing.Size(1252, 534)
        Me.pipeGui_.TabIndex = 1
        '
        'btnNewCorr_
        '
        Me.btnNewCorr_.Image = CType(resources.GetObject("btnNewCorr_.Image"), System.Drawing.Image)
        Me.btnNewCorr_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewCorr_.Name = "btnNewCorr_"
        Me.btnNewCorr_.Size = New System.Drawing.Size(114, 43)
        Me.btnNewCorr_.Text = "Correlations"
        Me.btnNewCorr_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnImportCorr_
        '
        Me.btnImportCorr_.Image = CType(resources.GetObject("btnImportCorr_.Image"), System.Drawing.Image)
        Me.btnImportCorr_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportCorr_.Name = "btnImportCorr_"
        Me.btnImportCorr_.Size = New System.Drawing.Size(169, 43)
        Me.btnImportCorr_.Text = "Add Correlations"
        Me.btnImportCorr_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnUnits_
        '
        Me.btnUnits_.Image = CType(resources.GetObject("btnUnits_.Image"), System.Drawing.Image)
        Me.btnUnits_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnits_.Name = "btnUnits_"
        Me.btnUnits_.Size = New System.Drawing.Size(123, 43)
        Me.btnUnits_.Text = "Units/Input"
        Me.btnUnits_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.siteLink_, Me.checkUpdate_, Me.ToolStripSeparator1, Me.btnEng_, Me.btnRus_, Me.ToolStripSeparator2, Me.btnAbout})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(28, 43)
        Me.ToolStripSplitButton1.Text = "Help"
        '
        'siteLink_
        '
        Me.siteLink_.Name = "siteLink_"
        Me.siteLink_.Size = New System.Drawing.Size(213, 22)
        Me.siteLink_.Text = "Official program website"
        '
        'checkUpdate_
        '
        Me.checkUpdate_.Name = "checkUpdate_"
        Me.checkUpdate_.Size = New System.Drawing.Size(213, 22)
        Me.checkUpdate_.Text = "Check for updates"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(210, 6)
        '
        'btnEng_
        '
        Me.btnEng_.Name = "btnEng_"
        Me.btnEng_.Size = New System.Drawing.Size(213, 22)
        Me.btnEng_.Text = "English"
        '
        'btnRus_
        '
        Me.btnRus_.Name = "btnRus_"
        Me.btnRus_.Size = New System.Drawing.Size(213, 22)
        Me.btnRus_.Text = "Русский"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(210, 6)
        '
        'btnAbout
        '
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(213, 22)
        Me.btnAbout.Text = "About"
        '
        'btnBuy_
        '
        Me.btnBuy_.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnBuy_.Image = CType(resources.GetObject("btnBuy_.Image"), System.Drawing.Image)
        Me.btnBuy_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuy_.Name = "btnBuy_"
        Me.btnBuy_.Size = New System.Drawing.Size(58, 43)
        Me.btnBuy_.Text = "COM"
        Me.btnBuy_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStrip_
        '
        Me.toolStrip_.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.toolStrip_.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEditCorr_, Me.btnNewCorr_, Me.btnImportCorr_, Me.btnUnits_, Me.ToolStripSplitButton1, Me.btnBuy_})
        Me.toolStrip_.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip_.Name = "toolStrip_"
        Me.toolStrip_.Size = New System.Drawing.Size(1269, 46)
        Me.toolStrip_.TabIndex = 0
        Me.toolStrip_.Text = "toolStrip1"
        '
        'btnEditCorr_
        '
        Me.btnEditCorr_.Image = CType(resources.GetObject("btnEditCorr_.Image"), System.Drawing.Image)
        Me.btnEditCorr_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditCorr_.Name = "btnEditCorr_"
        Me.btnEditCorr_.Size = New System.Drawing.Size(164, 43)
        Me.btnEditCorr_.Text = "Edit Correlations"
        Me.btnEditCorr_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'status_
        '
        Me.status_.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLabel_})
        Me.status_.Location = New System.Drawing.Point(3, 590)
        Me.status_.Name = "status_"
        Me.status_.Size = New System.Drawing.Size(1266, 22)
        Me.status_.TabIndex = 4
        Me.status_.Text = "Status"
        '
        'statusLabel_
        '
        Me.statusLabel_.Name = "statusLabel_"
        Me.statusLabel_.Size = New System.Drawing.Size(0, 17)
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1269, 612)
        Me.Controls.Add(Me.status_)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.leftSplit_)
        Me.Controls.Add(Me.toolStrip_)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Main"
        Me.Text = "Main"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.oilTab_.ResumeLayout(False)
        Me.gasTab_.ResumeLayout(False)
        Me.waterTab_.ResumeLayout(False)
        Me.pipeTab_.ResumeLayout(False)
        Me.toolStrip_.ResumeLayout(False)
        Me.toolStrip_.PerformLayout()
        Me.status_.ResumeLayout(False)
        Me.status_.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents leftSplit_ As System.Windows.Forms.Splitter
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents gasTab_ As System.Windows.Forms.TabPage
    Friend WithEvents waterTab_ As System.Windows.Forms.TabPage
    Friend WithEvents oilTab_ As System.Windows.Forms.TabPage
    Friend WithEvents pipeTab_ As System.Windows.Forms.TabPage
    Friend WithEvents gasGui_ As VisualPVT.GasGui
    Friend WithEvents waterGui_ As VisualPVT.WaterGui
    Friend WithEvents oilGui_ As VisualPVT.OilGui
    Friend WithEvents pipeGui_ As VisualPVT.PipeGui
    Friend WithEvents btnNewCorr_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImportCorr_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnUnits_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents siteLink_ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents checkUpdate_ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBuy_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStrip_ As System.Windows.Forms.ToolStrip
    Friend WithEvents status_ As System.Windows.Forms.StatusStrip
    Friend WithEvents statusLabel_ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnEng_ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRus_ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEditCorr_ As System.Windows.Forms.ToolStripButton

End Class
End Namespace
