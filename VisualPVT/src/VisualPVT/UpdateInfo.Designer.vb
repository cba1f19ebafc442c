Namespace VisualPVT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateInfo))
        Me.verInfo_ = New System.Windows.Forms.ListBox()
        Me.siteLink_ = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'verInfo_
        '
        Me.verInfo_.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.verInfo_.Location = New System.Drawing.Point(12, 45)
        Me.verInfo_.Name = "verInfo_"
        Me.verInfo_.Size = New System.Drawing.Size(473, 212)
        Me.verInfo_.TabIndex = 2
        '
        'siteLink_
        '
        Me.siteLink_.AutoSize = True
        Me.siteLink_.Location = New System.Drawing.Point(12, 15)
        Me.siteLink_.Name = "siteLink_"
        Me.siteLink_.Size = New System.Drawing.Size(89, 13)
        Me.siteLink_.TabIndex = 4
        Me.siteLink_.TabStop = True
        Me.siteLink_.Text = "http://www.product-site.example"
        '
        'UpdateInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(497, 271)
        Me.Controls.Add(Me.siteLink_)
        Me.Controls.Add(Me.verInfo_)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "UpdateInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents verInfo_ As System.Windows.Forms.ListBox
    Friend WithEvents siteLink_ As System.Windows.Forms.LinkLabel
End Class
End Namespace
