' Shows a modal dialog with a message from the caller, this machine's code from
' PvtHelper.GetMachineCode, and buttons to copy that code or open the purchase page. ShowMessage
' builds the form and blocks until the user closes it, and Escape also closes it.
Imports PvtHelpers

Namespace VisualPVT
Public Class TrialEnd


    Public Sub New(ByVal msg As String)
        MyBase.New()
        InitializeComponent()
        ' The button captions are set here, so they replace whatever text the designer gave them.
        btnKey_.Text = "Ключ доступу"
        btnCopy_.Text = "Копіювати ID"
        btnBuy_.Text = "Придбати програму"
        buyInfo_.Text = msg

        ' The title becomes the assembly name, two spaces, then "v." and the full version, for
        ' example "App  v.1.2.0.0".
        Me.Text = String.Format("{0}  v.{1}", My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)

        txtId_.Text = PvtHelper.GetMachineCode

    End Sub

    Public Shared Sub ShowMessage(ByVal msg As String)
        Dim f As New TrialEnd(msg)
        f.ShowDialog()
    End Sub

    Private Sub TrialEnd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy_.Click
        Process.Start("http://www.product-site.example/buy.html")
    End Sub

    Private Sub btnCopy__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy_.Click
        ' This copies the text box contents, which the constructor filled with the machine code.
        System.Windows.Forms.Clipboard.SetText(txtId_.Text)
    End Sub
End Class
End Namespace
