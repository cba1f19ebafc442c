' Lists one version's release notes, one per row, with a link to the product site and Escape to
' close. Updater opens it when the server's newest version differs from the running one.
Namespace VisualPVT
Public Class UpdateInfo
    ''' <summary>
    ''' Lists the release notes of version, one line each.
    ''' </summary>
    Public Sub New(ByVal version As String, ByVal lines() As String)
        InitializeComponent()
        ' The version is added after the designer's title, separated by a space.
        Text &= " " & version
        ' Each array element becomes one list row, and an empty array leaves the list empty.
        verInfo_.Items.AddRange(lines)
    End Sub

    Private Sub siteLink__LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles siteLink_.LinkClicked
        siteLink_.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.product-site.example")
    End Sub

    Private Sub UpdateInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
