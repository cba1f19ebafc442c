Imports Localization

Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitsEditor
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
        Me.listUnits_ = New System.Windows.Forms.ListBox
        Me.btnSave_ = New System.Windows.Forms.Button
        Me.cboProp_ = New System.Windows.Forms.ComboBox
        Me.btnDelete_ = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtOffset_ = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMult_ = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtName_ = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnDefault_ = New System.Windows.Forms.Button
        Me.btnAdd_ = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'listUnits_
        '
        Me.listUnits_.FormattingEnabled = True
        Me.listUnits_.Location = New System.Drawing.Point(12, 44)
        Me.listUnits_.Name = StringLookup.GetString(22320)
        Me.listUnits_.Size = New System.Drawing.Size(130, 251)
        Me.listUnits_.TabIndex = 0
        '
        'btnSave_
        '
        Me.btnSave_.Location = New System.Drawing.Point(303, 306)
        Me.btnSave_.Name = StringLookup.GetString(3394)
        Me.btnSave_.Size = New System.Drawing.Size(75, 23)
        Me.btnSave_.TabIndex = 7
        Me.btnSave_.Text = StringLookup.GetString(22344)
        Me.btnSave_.UseVisualStyleBackColor = True
        '
        'cboProp_
        '
        Me.cboProp_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProp_.FormattingEnabled = True
        Me.cboProp_.Location = New System.Drawing.Point(12, 12)
        Me.cboProp_.Name = StringLookup.GetString(22162)
        Me.cboProp_.Size = New System.Drawing.Size(239, 21)
        Me.cboProp_.TabIndex = 9
        '
        'btnDelete_
        '
        Me.btnDelete_.Location = New System.Drawing.Point(12, 306)
        Me.btnDelete_.Name = StringLookup.GetString(22366)
        Me.btnDelete_.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete_.TabIndex = 11
        Me.btnDelete_.Text = StringLookup.GetString(22390)
        Me.btnDelete_.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOffset_)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtMult_)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtName_)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(148, 44)
        Me.GroupBox1.Name = StringLookup.GetString(22046)
        Me.GroupBox1.Size = New System.Drawing.Size(230, 251)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = StringLookup.GetString(22408)
        '
        'txtOffset_
        '
        Me.txtOffset_.Location = New System.Drawing.Point(18, 145)
        Me.txtOffset_.Name = StringLookup.GetString(22468)
        Me.txtOffset_.Size = New System.Drawing.Size(100, 20)
        Me.txtOffset_.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 129)
        Me.Label3.Name = StringLookup.GetString(12474)
        Me.Label3.Size = New System.Drawing.Size(16, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = StringLookup.GetString(22492)
        '
        'txtMult_
        '
        Me.txtMult_.Location = New System.Drawing.Point(18, 96)
        Me.txtMult_.Name = StringLookup.GetString(22500)
        Me.txtMult_.Size = New System.Drawing.Size(100, 20)
        Me.txtMult_.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 80)
        Me.Label2.Name = StringLookup.GetString(12508)
        Me.Label2.Size = New System.Drawing.Size(16, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = StringLookup.GetString(22520)
        '
        'txtName_
        '
        Me.txtName_.Location = New System.Drawing.Point(18, 46)
        Me.txtName_.Name = StringLookup.GetString(22528)
        Me.txtName_.Size = New System.Drawing.Size(100, 20)
        Me.txtName_.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 30)
        Me.Label1.Name = StringLookup.GetString(12544)
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = StringLookup.GetString(22548)
        '
        'btnDefault_
        '
        Me.btnDefault_.Location = New System.Drawing.Point(148, 306)
        Me.btnDefault_.Name = StringLookup.GetString(22570)
        Me.btnDefault_.Size = New System.Drawing.Size(149, 23)
        Me.btnDefault_.TabIndex = 13
        Me.btnDefault_.Text = StringLookup.GetString(22596)
        Me.btnDefault_.UseVisualStyleBackColor = True
        '
        'btnAdd_
        '
        Me.btnAdd_.Location = New System.Drawing.Point(303, 12)
        Me.btnAdd_.Name = StringLookup.GetString(22642)
        Me.btnAdd_.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd_.TabIndex = 14
        Me.btnAdd_.Text = StringLookup.GetString(22660)
        Me.btnAdd_.UseVisualStyleBackColor = True
        '
        'UnitsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 338)
        Me.Controls.Add(Me.btnAdd_)
        Me.Controls.Add(Me.btnDefault_)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnDelete_)
        Me.Controls.Add(Me.cboProp_)
        Me.Controls.Add(Me.btnSave_)
        Me.Controls.Add(Me.listUnits_)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringLookup.GetString(22680)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringLookup.GetString(22706)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listUnits_ As System.Windows.Forms.ListBox
    Friend WithEvents btnSave_ As System.Windows.Forms.Button
    Friend WithEvents cboProp_ As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete_ As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOffset_ As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMult_ As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName_ As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDefault_ As System.Windows.Forms.Button
    Friend WithEvents btnAdd_ As System.Windows.Forms.Button
End Class
End Namespace
