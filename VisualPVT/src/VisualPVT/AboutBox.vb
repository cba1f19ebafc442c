Namespace VisualPVT
Partial Public NotInheritable Class AboutBox

    Private updater As Updater

    Public Sub New(ByVal updater As Updater)
        InitializeComponent()
        Me.updater = updater
        ' Set after InitializeComponent, because txtId_ does not exist until the designer code has
        ' created it.
        txtId_.Text = PvtHelpers.GetMachineCode()
    End Sub

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim t As String
        ' An empty Title falls back to the assembly name with any extension stripped.
        If My.Application.Info.Title <> "" Then
            t = My.Application.Info.Title
        Else
            t = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Me.LabelProductName.Text = t & "  " & VisualPVTCore.UnitsConverter.Loc(My.Application.Info.ProductName, "")
        Me.LabelVersion.Text = String.Format(VisualPVTCore.UnitsConverter.Loc("Version {0}", ""), My.Application.Info.Version.ToString)
        Me.LabelInfo.Text = String.Format(VisualPVTCore.UnitsConverter.Loc("Info: {0}", ""), My.Application.Info.Description)
        Me.LabelCopyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub AboutBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub btnUpdate__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate_.Click

        updater.Check(True)

    End Sub

    Private Sub btnBuy__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy_.Click

        ' Opens the licensing page in the system's default handler for the address.
        Process.Start("http://www.shop.example/estore.aspx?n=eStore/Licensing/visualpvt_pure")

    End Sub

    Private Sub btnCopy__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy_.Click
        ' Copies whatever the box holds at click time.
        Clipboard.SetText(txtId_.Text)
    End Sub

End Class
End Namespace
