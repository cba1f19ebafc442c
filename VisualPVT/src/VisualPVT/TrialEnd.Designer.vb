Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrialEnd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrialEnd))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnBuy_ = New System.Windows.Forms.ToolStripButton()
        Me.btnKey_ = New System.Windows.Forms.ToolStripLabel()
        Me.txtId_ = New System.Windows.Forms.ToolStripTextBox()
        Me.btnCopy_ = New System.Windows.Forms.ToolStripButton()
        Me.buyInfo_ = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBuy_, Me.btnKey_, Me.txtId_, Me.btnCopy_})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 71)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(539, 54)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnBuy_
        '
        Me.btnBuy_.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnBuy_.Image = CType(resources.GetObject("btnBuy_.Image"), System.Drawing.Image)
        Me.btnBuy_.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuy_.Name = "btnBuy_"
        Me.btnBuy_.Size = New System.Drawing.Size(49, 51)
        Me.btnBuy_.Text = "Buy now"
        Me.btnBuy_.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnKey_
        '
        Me.btnKey_.Name = "btnKey_"
        Me.btnKey_.Size = New System.Drawing.Size(138, 51)
        Me.btnKey_.Text = "access Key"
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
        Me.btnCopy_.Text = "Copy Id"
        '
        'buyInfo_
        '
        Me.buyInfo_.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buyInfo_.AutoSize = True
        Me.buyInfo_.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.buyInfo_.ForeColor = System.Drawing.Color.Green
        Me.buyInfo_.Location = New System.Drawing.Point(12, 26)
        Me.buyInfo_.Name = "buyInfo_"
        Me.buyInfo_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.buyInfo_.Size = New System.Drawing.Size(63, 20)
        Me.buyInfo_.TabIndex = 1
        Me.buyInfo_.Text = "Meessage"
        Me.buyInfo_.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TrialEnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(539, 125)
        Me.Controls.Add(Me.buyInfo_)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TrialEnd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBuy_ As System.Windows.Forms.ToolStripButton
    Friend WithEvents buyInfo_ As System.Windows.Forms.Label
    Friend WithEvents btnKey_ As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtId_ As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnCopy_ As System.Windows.Forms.ToolStripButton
End Class
End Namespace
