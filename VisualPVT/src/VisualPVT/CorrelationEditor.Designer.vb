Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CorrelationEditor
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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(CorrelationEditor))
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.btnCompile_ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnNew_ = New System.Windows.Forms.ToolStripButton()
        Me.btnOpen_ = New System.Windows.Forms.ToolStripButton()
        Me.cboRoot_ = New System.Windows.Forms.ToolStripComboBox()
        Me.editCorrName_ = New System.Windows.Forms.ToolStripTextBox()
        Me.cboUnit_ = New System.Windows.Forms.ToolStripComboBox()
        Me.btnSave_ = New System.Windows.Forms.ToolStripButton()
        Me.codeInput_ = New System.Windows.Forms.DataGridView()
        Me.pvtName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pvtOn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pvtFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pvtTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pvtUnits = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.pvtVar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.codeLog_ = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.codeEdit_ = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.codeInput_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(650, 46)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 289)
        Me.Splitter2.TabIndex = 3
        Me.Splitter2.TabStop = False
        '
        'btnCompile_
        '
        Me.btnCompile_.Image = CType(resources.GetObject("btnCompile_.Image"), System.Drawing.Image)
        Me.btnCompile_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCompile_.Name = "btnCompile_"
        Me.btnCompile_.Size = New System.Drawing.Size(71, 43)
        Me.btnCompile_.Tag = ""
        Me.btnCompile_.Text = "$Ԕśʯֽݿߺ"
        Me.btnCompile_.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.btnCompile_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew_, Me.btnOpen_, Me.cboRoot_, Me.editCorrName_, Me.cboUnit_, Me.btnCompile_, Me.btnSave_})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(967, 46)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnNew_
        '
        Me.btnNew_.Image = CType(resources.GetObject("btnNew_.Image"), System.Drawing.Image)
        Me.btnNew_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew_.Name = "btnNew_"
        Me.btnNew_.Size = New System.Drawing.Size(54, 43)
        Me.btnNew_.Text = "$ԔԶʾυ"
        Me.btnNew_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnOpen_
        '
        Me.btnOpen_.Image = CType(resources.GetObject("btnOpen_.Image"), System.Drawing.Image)
        Me.btnOpen_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen_.Name = "btnOpen_"
        Me.btnOpen_.Size = New System.Drawing.Size(67, 43)
        Me.btnOpen_.Text = "$ԔԶϽ"
        Me.btnOpen_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cboRoot_
        '
        Me.cboRoot_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoot_.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cboRoot_.Name = "cboRoot_"
        Me.cboRoot_.Size = New System.Drawing.Size(250, 46)
        Me.cboRoot_.Tag = ""
        Me.cboRoot_.ToolTipText = "$Ԕ\έһ̲ξ嶾켸֮ܽͩ"
        '
        'editCorrName_
        '
        Me.editCorrName_.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.editCorrName_.Name = "editCorrName_"
        Me.editCorrName_.Size = New System.Drawing.Size(267, 46)
        Me.editCorrName_.Text = "ٯźŪƿ"
        Me.editCorrName_.ToolTipText = "$Ԕ\ʵܸܳʲؾӲƴݬѨ"
        '
        'cboUnit_
        '
        Me.cboUnit_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnit_.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cboUnit_.Name = "cboUnit_"
        Me.cboUnit_.Size = New System.Drawing.Size(90, 46)
        '
        'btnSave_
        '
        Me.btnSave_.Image = CType(resources.GetObject("btnSave_.Image"), System.Drawing.Image)
        Me.btnSave_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave_.Name = "btnSave_"
        Me.btnSave_.Size = New System.Drawing.Size(78, 43)
        Me.btnSave_.Text = "$ԔԶ۸̻"
        Me.btnSave_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'codeInput_
        '
        Me.codeInput_.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.codeInput_.BackgroundColor = System.Drawing.Color.SlateGray
        Me.codeInput_.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.codeInput_.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.pvtName, Me.pvtOn, Me.pvtFrom, Me.pvtTo, Me.pvtUnits, Me.pvtVar})
        Me.codeInput_.Dock = System.Windows.Forms.DockStyle.Left
        Me.codeInput_.Location = New System.Drawing.Point(0, 46)
        Me.codeInput_.Name = "codeInput_"
        Me.codeInput_.Size = New System.Drawing.Size(650, 289)
        Me.codeInput_.TabIndex = 2
        '
        'pvtName
        '
        Me.pvtName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.pvtName.HeaderText = "֤ѲѾ"
        Me.pvtName.Name = "pvtName"
        Me.pvtName.ReadOnly = True
        Me.pvtName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.pvtName.Width = 250
        '
        'pvtOn
        '
        Me.pvtOn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.pvtOn.HeaderText = "Ѩ"
        Me.pvtOn.Name = "pvtOn"
        Me.pvtOn.Width = 43
        '
        'pvtFrom
        '
        Me.pvtFrom.HeaderText = "ζ֥Ѿ"
        Me.pvtFrom.Name = "pvtFrom"
        Me.pvtFrom.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'pvtTo
        '
        Me.pvtTo.HeaderText = "ܬ֥Ѿ"
        Me.pvtTo.Name = "pvtTo"
        Me.pvtTo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'pvtUnits
        '
        Me.pvtUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.pvtUnits.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.pvtUnits.HeaderText = "Ѷȹ"
        Me.pvtUnits.Name = "pvtUnits"
        Me.pvtUnits.Width = 90
        '
        'pvtVar
        '
        Me.pvtVar.HeaderText = "پӥղ"
        Me.pvtVar.Name = "pvtVar"
        Me.pvtVar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(653, 46)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(314, 3)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.codeLog_)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(306, 115)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "̮ݽԮȴ˳"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'codeLog_
        '
        Me.codeLog_.AllowDrop = True
        Me.codeLog_.AutoScrollMinSize = New System.Drawing.Size(27, 14)
        Me.codeLog_.BackBrush = Nothing
        Me.codeLog_.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.codeLog_.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.codeLog_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.codeLog_.IsReplaceMode = False
        Me.codeLog_.Location = New System.Drawing.Point(3, 3)
        Me.codeLog_.Name = "codeLog_"
        Me.codeLog_.Paddings = New System.Windows.Forms.Padding(0)
        Me.codeLog_.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.codeLog_.Size = New System.Drawing.Size(300, 109)
        Me.codeLog_.TabIndex = 0
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControl2.Location = New System.Drawing.Point(653, 194)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(314, 141)
        Me.TabControl2.TabIndex = 6
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(653, 191)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(314, 3)
        Me.Splitter3.TabIndex = 7
        Me.Splitter3.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(653, 49)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(314, 142)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.codeEdit_)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(306, 116)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "׬ػֵ̼ų"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'codeEdit_
        '
        Me.codeEdit_.AllowDrop = True
        Me.codeEdit_.AutoScrollMinSize = New System.Drawing.Size(27, 14)
        Me.codeEdit_.BackBrush = Nothing
        Me.codeEdit_.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.codeEdit_.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.codeEdit_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.codeEdit_.IsReplaceMode = False
        Me.codeEdit_.Location = New System.Drawing.Point(3, 3)
        Me.codeEdit_.Name = "codeEdit_"
        Me.codeEdit_.Paddings = New System.Windows.Forms.Padding(0)
        Me.codeEdit_.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.codeEdit_.Size = New System.Drawing.Size(300, 110)
        Me.codeEdit_.TabIndex = 0
        '
        'CorrelationEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 335)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.codeInput_)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "CorrelationEditor"
        Me.Text = "д߳ͥ~ˮ󼼾ֱϮˊԷǶݺ"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.codeInput_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents btnCompile_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents codeInput_ As System.Windows.Forms.DataGridView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents codeEdit_ As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents codeLog_ As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents btnSave_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboRoot_ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents editCorrName_ As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnOpen_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNew_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents pvtName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pvtOn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents pvtFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pvtTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pvtUnits As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents pvtVar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboUnit_ As System.Windows.Forms.ToolStripComboBox
End Class
End Namespace
