Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CorrelationGui
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.rightSplit_ = New System.Windows.Forms.Splitter
        Me.middleSplit_ = New System.Windows.Forms.Splitter
        Me.corrTreeMenu_ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.toolTip_ = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnEval_ = New System.Windows.Forms.Button
        Me.resTab_ = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.corrGraph_ = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.resGrid_ = New System.Windows.Forms.DataGridView
        Me.x = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.y = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.chart_ = New ZedGraph.ZedGraphControl
        Me.cboRes_ = New System.Windows.Forms.ComboBox
        Me.tabGrid_ = New System.Windows.Forms.DataGridView
        Me.tabName = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.fromVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.toVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.stepVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabUnits = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.bottomSplit_ = New System.Windows.Forms.Splitter
        Me.inputGrid_ = New System.Windows.Forms.DataGridView
        Me.pvtName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Corr = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.units = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.topPanel_ = New System.Windows.Forms.Panel
        Me.corrTree_ = New VisualPVT.TreeViewFixed
        Me.resTab_.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.corrGraph_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.resGrid_, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabGrid_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.inputGrid_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.topPanel_.SuspendLayout()
        Me.SuspendLayout()
        '
        'rightSplit_
        '
        Me.rightSplit_.Location = New System.Drawing.Point(873, 0)
        Me.rightSplit_.Name = "rightSplit_"
        Me.rightSplit_.Size = New System.Drawing.Size(3, 548)
        Me.rightSplit_.TabIndex = 9
        Me.rightSplit_.TabStop = False
        '
        'middleSplit_
        '
        Me.middleSplit_.Location = New System.Drawing.Point(300, 0)
        Me.middleSplit_.Name = "middleSplit_"
        Me.middleSplit_.Size = New System.Drawing.Size(3, 548)
        Me.middleSplit_.TabIndex = 7
        Me.middleSplit_.TabStop = False
        '
        'corrTreeMenu_
        '
        Me.corrTreeMenu_.Name = "corrTreeMenu_"
        Me.corrTreeMenu_.Size = New System.Drawing.Size(61, 4)
        '
        'btnEval_
        '
        Me.btnEval_.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEval_.Location = New System.Drawing.Point(876, 0)
        Me.btnEval_.Name = "btnEval_"
        Me.btnEval_.Size = New System.Drawing.Size(182, 23)
        Me.btnEval_.TabIndex = 16
        Me.btnEval_.Text = "Evaluate"
        Me.btnEval_.UseVisualStyleBackColor = True
        '
        'resTab_
        '
        Me.resTab_.Controls.Add(Me.TabPage1)
        Me.resTab_.Controls.Add(Me.TabPage2)
        Me.resTab_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.resTab_.Location = New System.Drawing.Point(876, 23)
        Me.resTab_.Name = "resTab_"
        Me.resTab_.SelectedIndex = 0
        Me.resTab_.Size = New System.Drawing.Size(182, 525)
        Me.resTab_.TabIndex = 17
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.corrGraph_)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(174, 499)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Unformula"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'corrGraph_
        '
        Me.corrGraph_.BackColor = System.Drawing.Color.SlateGray
        Me.corrGraph_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.corrGraph_.Location = New System.Drawing.Point(3, 3)
        Me.corrGraph_.Name = "corrGraph_"
        Me.corrGraph_.Size = New System.Drawing.Size(168, 493)
        Me.corrGraph_.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.corrGraph_.TabIndex = 0
        Me.corrGraph_.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.resGrid_)
        Me.TabPage2.Controls.Add(Me.Splitter1)
        Me.TabPage2.Controls.Add(Me.chart_)
        Me.TabPage2.Controls.Add(Me.cboRes_)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(174, 499)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Values"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'resGrid_
        '
        Me.resGrid_.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.resGrid_.BackgroundColor = System.Drawing.Color.SlateGray
        Me.resGrid_.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.resGrid_.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.resGrid_.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.x, Me.y})
        Me.resGrid_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.resGrid_.Location = New System.Drawing.Point(3, 332)
        Me.resGrid_.Name = "resGrid_"
        Me.resGrid_.RowHeadersVisible = False
        Me.resGrid_.Size = New System.Drawing.Size(168, 164)
        Me.resGrid_.TabIndex = 22
        '
        'x
        '
        Me.x.HeaderText = "Column1"
        Me.x.Name = "x"
        '
        'y
        '
        Me.y.HeaderText = "Column1"
        Me.y.Name = "y"
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 329)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(168, 3)
        Me.Splitter1.TabIndex = 21
        Me.Splitter1.TabStop = False
        '
        'chart_
        '
        Me.chart_.BackColor = System.Drawing.Color.Black
        Me.chart_.Dock = System.Windows.Forms.DockStyle.Top
        Me.chart_.Location = New System.Drawing.Point(3, 24)
        Me.chart_.Name = "chart_"
        Me.chart_.ScrollGrace = 0
        Me.chart_.ScrollMaxX = 0
        Me.chart_.ScrollMaxY = 0
        Me.chart_.ScrollMaxY2 = 0
        Me.chart_.ScrollMinX = 0
        Me.chart_.ScrollMinY = 0
        Me.chart_.ScrollMinY2 = 0
        Me.chart_.Size = New System.Drawing.Size(168, 305)
        Me.chart_.TabIndex = 20
        '
        'cboRes_
        '
        Me.cboRes_.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboRes_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRes_.FormattingEnabled = True
        Me.cboRes_.Location = New System.Drawing.Point(3, 3)
        Me.cboRes_.Name = "cboRes_"
        Me.cboRes_.Size = New System.Drawing.Size(168, 21)
        Me.cboRes_.TabIndex = 19
        '
        'tabGrid_
        '
        Me.tabGrid_.AllowUserToResizeRows = False
        Me.tabGrid_.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.tabGrid_.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.tabGrid_.BackgroundColor = System.Drawing.SystemColors.Control
        Me.tabGrid_.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabGrid_.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.tabGrid_.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tabName, Me.fromVal, Me.toVal, Me.stepVal, Me.tabUnits})
        Me.tabGrid_.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabGrid_.Location = New System.Drawing.Point(0, 0)
        Me.tabGrid_.Name = "tabGrid_"
        Me.tabGrid_.RowHeadersVisible = False
        Me.tabGrid_.Size = New System.Drawing.Size(570, 45)
        Me.tabGrid_.TabIndex = 3
        '
        'tabName
        '
        Me.tabName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.tabName.FillWeight = 449.2386!
        Me.tabName.HeaderText = "Name"
        Me.tabName.Name = "tabName"
        Me.tabName.Width = 250
        '
        'fromVal
        '
        Me.fromVal.FillWeight = 12.69035!
        Me.fromVal.HeaderText = "From"
        Me.fromVal.Name = "fromVal"
        Me.fromVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'toVal
        '
        Me.toVal.FillWeight = 12.69035!
        Me.toVal.HeaderText = "To"
        Me.toVal.Name = "toVal"
        Me.toVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'stepVal
        '
        Me.stepVal.FillWeight = 12.69035!
        Me.stepVal.HeaderText = "Step"
        Me.stepVal.Name = "stepVal"
        Me.stepVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tabUnits
        '
        Me.tabUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.tabUnits.FillWeight = 12.69035!
        Me.tabUnits.HeaderText = "Units"
        Me.tabUnits.Name = "tabUnits"
        Me.tabUnits.Width = 90
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.bottomSplit_)
        Me.Panel2.Controls.Add(Me.inputGrid_)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 45)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(570, 503)
        Me.Panel2.TabIndex = 4
        '
        'bottomSplit_
        '
        Me.bottomSplit_.Dock = System.Windows.Forms.DockStyle.Top
        Me.bottomSplit_.Location = New System.Drawing.Point(0, 0)
        Me.bottomSplit_.Name = "bottomSplit_"
        Me.bottomSplit_.Size = New System.Drawing.Size(570, 3)
        Me.bottomSplit_.TabIndex = 2
        Me.bottomSplit_.TabStop = False
        '
        'inputGrid_
        '
        Me.inputGrid_.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.inputGrid_.BackgroundColor = System.Drawing.Color.SlateGray
        Me.inputGrid_.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.inputGrid_.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.inputGrid_.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.pvtName, Me.Corr, Me.Value, Me.units})
        Me.inputGrid_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.inputGrid_.Location = New System.Drawing.Point(0, 0)
        Me.inputGrid_.Name = "inputGrid_"
        Me.inputGrid_.RowHeadersVisible = False
        Me.inputGrid_.Size = New System.Drawing.Size(570, 503)
        Me.inputGrid_.TabIndex = 1
        '
        'pvtName
        '
        Me.pvtName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.pvtName.HeaderText = "Name"
        Me.pvtName.Name = "pvtName"
        Me.pvtName.ReadOnly = True
        Me.pvtName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.pvtName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.pvtName.Width = 250
        '
        'Corr
        '
        Me.Corr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Corr.HeaderText = "Correlation"
        Me.Corr.Name = "Corr"
        Me.Corr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Value
        '
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        Me.Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Value.Width = 76
        '
        'units
        '
        Me.units.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.units.HeaderText = "Units"
        Me.units.Name = "units"
        Me.units.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.units.Width = 90
        '
        'topPanel_
        '
        Me.topPanel_.Controls.Add(Me.Panel2)
        Me.topPanel_.Controls.Add(Me.tabGrid_)
        Me.topPanel_.Dock = System.Windows.Forms.DockStyle.Left
        Me.topPanel_.Location = New System.Drawing.Point(303, 0)
        Me.topPanel_.Name = "topPanel_"
        Me.topPanel_.Size = New System.Drawing.Size(570, 548)
        Me.topPanel_.TabIndex = 8
        '
        'corrTree_
        '
        Me.corrTree_.BackColor = System.Drawing.SystemColors.Window
        Me.corrTree_.CheckBoxes = True
        Me.corrTree_.Dock = System.Windows.Forms.DockStyle.Left
        Me.corrTree_.Location = New System.Drawing.Point(0, 0)
        Me.corrTree_.Name = "corrTree_"
        Me.corrTree_.Size = New System.Drawing.Size(300, 548)
        Me.corrTree_.TabIndex = 6
        '
        'CorrelationGui
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.resTab_)
        Me.Controls.Add(Me.btnEval_)
        Me.Controls.Add(Me.rightSplit_)
        Me.Controls.Add(Me.topPanel_)
        Me.Controls.Add(Me.middleSplit_)
        Me.Controls.Add(Me.corrTree_)
        Me.Name = "CorrelationGui"
        Me.Size = New System.Drawing.Size(1058, 548)
        Me.resTab_.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.corrGraph_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.resGrid_, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabGrid_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.inputGrid_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.topPanel_.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rightSplit_ As System.Windows.Forms.Splitter
    Friend WithEvents middleSplit_ As System.Windows.Forms.Splitter
    Friend WithEvents corrTree_ As VisualPVT.TreeViewFixed
    Friend WithEvents corrTreeMenu_ As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents toolTip_ As System.Windows.Forms.ToolTip
    Friend WithEvents btnEval_ As System.Windows.Forms.Button
    Friend WithEvents resTab_ As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabGrid_ As System.Windows.Forms.DataGridView
    Friend WithEvents tabName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents fromVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents toVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stepVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabUnits As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents bottomSplit_ As System.Windows.Forms.Splitter
    Friend WithEvents inputGrid_ As System.Windows.Forms.DataGridView
    Friend WithEvents pvtName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Corr As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents units As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents topPanel_ As System.Windows.Forms.Panel
    Friend WithEvents resGrid_ As System.Windows.Forms.DataGridView
    Friend WithEvents x As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents chart_ As ZedGraph.ZedGraphControl
    Friend WithEvents cboRes_ As System.Windows.Forms.ComboBox
    Friend WithEvents corrGraph_ As System.Windows.Forms.PictureBox
End Class
End Namespace
