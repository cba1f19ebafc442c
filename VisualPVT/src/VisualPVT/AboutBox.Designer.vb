Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnUpdate_ = New System.Windows.Forms.ToolStripButton
        Me.btnBuy_ = New System.Windows.Forms.ToolStripButton
        Me.keyLabel_ = New System.Windows.Forms.ToolStripLabel
        Me.txtId_ = New System.Windows.Forms.ToolStripTextBox
        Me.btnCopy_ = New System.Windows.Forms.ToolStripButton
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 21)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.LabelCopyright)
        Me.Panel1.Controls.Add(Me.LabelInfo)
        Me.Panel1.Controls.Add(Me.LogoPictureBox)
        Me.Panel1.Controls.Add(Me.LabelVersion)
        Me.Panel1.Controls.Add(Me.LabelProductName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(687, 133)
        Me.Panel1.TabIndex = 1
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(69, 99)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(51, 13)
        Me.LabelCopyright.TabIndex = 7
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.Location = New System.Drawing.Point(69, 74)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(25, 13)
        Me.LabelInfo.TabIndex = 5
        Me.LabelInfo.Text = "Info"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(69, 50)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelVersion.TabIndex = 4
        Me.LabelVersion.Text = "Version"
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelProductName.Location = New System.Drawing.Point(69, 21)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(122, 17)
        Me.LabelProductName.TabIndex = 3
        Me.LabelProductName.Text = "Product Name"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnUpdate_, Me.btnBuy_, Me.keyLabel_, Me.txtId_, Me.btnCopy_})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 140)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(687, 54)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnUpdate_
        '
        Me.btnUpdate_.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnUpdate_.Image = CType(resources.GetObject("btnUpdate_.Image"), System.Drawing.Image)
        Me.btnUpdate_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUpdate_.Name = "btnUpdate_"
        Me.btnUpdate_.Size = New System.Drawing.Size(65, 51)
        Me.btnUpdate_.Text = "Check for updates"
        Me.btnUpdate_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnBuy_
        '
        Me.btnBuy_.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnBuy_.Image = CType(resources.GetObject("btnBuy_.Image"), System.Drawing.Image)
        Me.btnBuy_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuy_.Name = "btnBuy_"
        Me.btnBuy_.Size = New System.Drawing.Size(49, 51)
        Me.btnBuy_.Text = "Buy Perpetual License"
        Me.btnBuy_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'keyLabel_
        '
        Me.keyLabel_.Name = "keyLabel_"
        Me.keyLabel_.Size = New System.Drawing.Size(138, 51)
        Me.keyLabel_.Text = "Current hardware key: "
        '
        'txtId_
        '
        Me.txtId_.Enabled = False
        Me.txtId_.Name = "txtId_"
        Me.txtId_.Size = New System.Drawing.Size(200, 54)
        '
        'btnCopy_
        '
        Me.btnCopy_.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCopy_.Image = CType(resources.GetObject("btnCopy_.Image"), System.Drawing.Image)
        Me.btnCopy_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy_.Name = "btnCopy_"
        Me.btnCopy_.Size = New System.Drawing.Size(123, 51)
        Me.btnCopy_.Text = "Copy Key to Clipboard"
        '
        'AboutBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 194)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBuy_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnUpdate_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents keyLabel_ As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtId_ As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnCopy_ As System.Windows.Forms.ToolStripButton

End Class
End Namespace
