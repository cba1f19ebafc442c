Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CorrelationImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CorrelationImport))
        Me.progBar_ = New System.Windows.Forms.ProgressBar
        Me.btnRun_ = New System.Windows.Forms.Button
        Me.btnClose_ = New System.Windows.Forms.Button
        Me.resGrid_ = New System.Windows.Forms.DataGridView
        Me.fileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.groupBox_ = New System.Windows.Forms.GroupBox
        Me.lblErrs_ = New System.Windows.Forms.Label
        Me.OkCountLabel = New System.Windows.Forms.Label
        Me.lblFile_ = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFolder_ = New System.Windows.Forms.TextBox
        Me.btnBrowse_ = New System.Windows.Forms.Button
        CType(Me.resGrid_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox_.SuspendLayout()
        Me.SuspendLayout()
        '
        'progBar_
        '
        Me.progBar_.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progBar_.Location = New System.Drawing.Point(8, 41)
        Me.progBar_.Name = "progBar_"
        Me.progBar_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.progBar_.Size = New System.Drawing.Size(492, 23)
        Me.progBar_.TabIndex = 0
        '
        'btnRun_
        '
        Me.btnRun_.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun_.Location = New System.Drawing.Point(425, 12)
        Me.btnRun_.Name = "btnRun_"
        Me.btnRun_.Size = New System.Drawing.Size(75, 23)
        Me.btnRun_.TabIndex = 1
        Me.btnRun_.Text = "Run"
        Me.btnRun_.UseVisualStyleBackColor = True
        '
        'btnClose_
        '
        Me.btnClose_.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose_.Location = New System.Drawing.Point(425, 433)
        Me.btnClose_.Name = "btnClose_"
        Me.btnClose_.Size = New System.Drawing.Size(75, 23)
        Me.btnClose_.TabIndex = 4
        Me.btnClose_.Text = "Close"
        Me.btnClose_.UseVisualStyleBackColor = True
        '
        'resGrid_
        '
        Me.resGrid_.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.resGrid_.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.resGrid_.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.resGrid_.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.fileName, Me.status})
        Me.resGrid_.Location = New System.Drawing.Point(8, 191)
        Me.resGrid_.Name = "resGrid_"
        Me.resGrid_.RowHeadersVisible = False
        Me.resGrid_.Size = New System.Drawing.Size(492, 237)
        Me.resGrid_.TabIndex = 5
        '
        'fileName
        '
        Me.fileName.FillWeight = 250.0!
        Me.fileName.HeaderText = "Correlation name"
        Me.fileName.Name = "fileName"
        '
        'status
        '
        Me.status.FillWeight = 194.9239!
        Me.status.HeaderText = "Status"
        Me.status.Name = "status"
        '
        'groupBox_
        '
        Me.groupBox_.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupBox_.Controls.Add(Me.lblErrs_)
        Me.groupBox_.Controls.Add(Me.OkCountLabel)
        Me.groupBox_.Controls.Add(Me.lblFile_)
        Me.groupBox_.Controls.Add(Me.Label3)
        Me.groupBox_.Controls.Add(Me.Label2)
        Me.groupBox_.Controls.Add(Me.Label1)
        Me.groupBox_.Location = New System.Drawing.Point(8, 74)
        Me.groupBox_.Name = "groupBox_"
        Me.groupBox_.Size = New System.Drawing.Size(492, 111)
        Me.groupBox_.TabIndex = 6
        Me.groupBox_.TabStop = False
        Me.groupBox_.Text = "Files to process:"
        '
        'lblErrs_
        '
        Me.lblErrs_.AutoSize = True
        Me.lblErrs_.Location = New System.Drawing.Point(62, 85)
        Me.lblErrs_.Name = "lblErrs_"
        Me.lblErrs_.Size = New System.Drawing.Size(0, 13)
        Me.lblErrs_.TabIndex = 5
        '
        'OkCountLabel
        '
        Me.OkCountLabel.AutoSize = True
        Me.OkCountLabel.Location = New System.Drawing.Point(67, 55)
        Me.OkCountLabel.Name = "lblOk_"
        Me.OkCountLabel.Size = New System.Drawing.Size(0, 13)
        Me.OkCountLabel.TabIndex = 4
        '
        'lblFile_
        '
        Me.lblFile_.AutoSize = True
        Me.lblFile_.Location = New System.Drawing.Point(96, 26)
        Me.lblFile_.Name = "lblFile_"
        Me.lblFile_.Size = New System.Drawing.Size(0, 13)
        Me.lblFile_.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Errors: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Loaded: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current file: "
        '
        'txtFolder_
        '
        Me.txtFolder_.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder_.Location = New System.Drawing.Point(8, 15)
        Me.txtFolder_.Name = "txtFolder_"
        Me.txtFolder_.Size = New System.Drawing.Size(330, 20)
        Me.txtFolder_.TabIndex = 7
        '
        'btnBrowse_
        '
        Me.btnBrowse_.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_.Location = New System.Drawing.Point(344, 12)
        Me.btnBrowse_.Name = "btnBrowse_"
        Me.btnBrowse_.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse_.TabIndex = 8
        Me.btnBrowse_.Text = "Browse"
        Me.btnBrowse_.UseVisualStyleBackColor = True
        '
        'CorrelationImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 462)
        Me.Controls.Add(Me.btnBrowse_)
        Me.Controls.Add(Me.txtFolder_)
        Me.Controls.Add(Me.groupBox_)
        Me.Controls.Add(Me.resGrid_)
        Me.Controls.Add(Me.btnClose_)
        Me.Controls.Add(Me.btnRun_)
        Me.Controls.Add(Me.progBar_)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "CorrelationImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import correlations from directory"
        CType(Me.resGrid_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox_.ResumeLayout(False)
        Me.groupBox_.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents progBar_ As System.Windows.Forms.ProgressBar
    Friend WithEvents btnRun_ As System.Windows.Forms.Button
    Friend WithEvents btnClose_ As System.Windows.Forms.Button
    Friend WithEvents resGrid_ As System.Windows.Forms.DataGridView
    Friend WithEvents groupBox_ As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblErrs_ As System.Windows.Forms.Label
    Friend WithEvents OkCountLabel As System.Windows.Forms.Label
    Friend WithEvents lblFile_ As System.Windows.Forms.Label
    Friend WithEvents txtFolder_ As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse_ As System.Windows.Forms.Button
    Friend WithEvents fileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
