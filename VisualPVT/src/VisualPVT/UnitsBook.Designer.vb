Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitsBook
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
        Me.btnEditor_ = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboTo_ = New System.Windows.Forms.ComboBox()
        Me.txtTo_ = New System.Windows.Forms.TextBox()
        Me.cboFrom_ = New System.Windows.Forms.ComboBox()
        Me.txtFrom_ = New System.Windows.Forms.TextBox()
        Me.cboProp_ = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEditor_
        '
        Me.btnEditor_.Location = New System.Drawing.Point(241, 167)
        Me.btnEditor_.Name = "btnEditor_"
        Me.btnEditor_.Size = New System.Drawing.Size(75, 23)
        Me.btnEditor_.TabIndex = 8
        Me.btnEditor_.Text = "Editor"
        Me.btnEditor_.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboTo_)
        Me.GroupBox1.Controls.Add(Me.txtTo_)
        Me.GroupBox1.Controls.Add(Me.cboFrom_)
        Me.GroupBox1.Controls.Add(Me.txtFrom_)
        Me.GroupBox1.Controls.Add(Me.cboProp_)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 149)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Convert"
        '
        'cboTo_
        '
        Me.cboTo_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTo_.FormattingEnabled = True
        Me.cboTo_.Location = New System.Drawing.Point(164, 105)
        Me.cboTo_.Name = "cboTo_"
        Me.cboTo_.Size = New System.Drawing.Size(121, 21)
        Me.cboTo_.TabIndex = 15
        '
        'txtTo_
        '
        Me.txtTo_.Location = New System.Drawing.Point(45, 105)
        Me.txtTo_.Name = "txtTo_"
        Me.txtTo_.Size = New System.Drawing.Size(113, 20)
        Me.txtTo_.TabIndex = 14
        '
        'cboFrom_
        '
        Me.cboFrom_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrom_.FormattingEnabled = True
        Me.cboFrom_.Location = New System.Drawing.Point(164, 73)
        Me.cboFrom_.Name = "cboFrom_"
        Me.cboFrom_.Size = New System.Drawing.Size(121, 21)
        Me.cboFrom_.TabIndex = 13
        '
        'txtFrom_
        '
        Me.txtFrom_.Location = New System.Drawing.Point(45, 74)
        Me.txtFrom_.Name = "txtFrom_"
        Me.txtFrom_.Size = New System.Drawing.Size(113, 20)
        Me.txtFrom_.TabIndex = 12
        '
        'cboProp_
        '
        Me.cboProp_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProp_.FormattingEnabled = True
        Me.cboProp_.Location = New System.Drawing.Point(81, 28)
        Me.cboProp_.Name = "cboProp_"
        Me.cboProp_.Size = New System.Drawing.Size(204, 21)
        Me.cboProp_.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Property :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "To :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "From"
        '
        'UnitsBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 202)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnEditor_)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnitsBook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Units Converter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnEditor_ As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboTo_ As System.Windows.Forms.ComboBox
    Friend WithEvents txtTo_ As System.Windows.Forms.TextBox
    Friend WithEvents cboFrom_ As System.Windows.Forms.ComboBox
    Friend WithEvents txtFrom_ As System.Windows.Forms.TextBox
    Friend WithEvents cboProp_ As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
