Imports VisualPVTCore
Imports VisualPVT

Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensItsFourTabsAndRestoresTheLastOne()
        Dim app As New Controller
        app.ClearConfig()
        ' The saved tab index has to be in place before Main is built, since Main restores it on
        ' opening.
        app.SetConfig(Config.LastTabViewIndex, "1")
        UnitsConverter.RestoreDefaultUnits()
        Using dialogs As New Dialogs, main As New Main
            main.Show()
            Assert.Equal({"Oil", "Gas", "Water", "PVT Calculator"}, main.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
            Assert.Equal(1, main.TabControl1.SelectedIndex)
            ' The status bar shows the gas source directory the controller holds.
            Assert.Equal(app.CorrSrcDir(PvtHelpers.GasFluid), main.statusLabel_.Text)
            Dim gas As TreeNode = main.gasGui_.corrTree_.Nodes(0)
            Assert.Equal("Z_Factor", gas.Text)
            ' The first gas root, Z_Factor, carries the four shipped Z-factor correlations.
            Assert.Equal(4, gas.Nodes.Count)
            Assert.Equal("Friction_Factor", main.pipeGui_.corrTree_.Nodes(0).Text)
            ' Oil and Water ship no correlations, and each tab says so.
            Assert.Equal(2, dialogs.Texts.Count)
        End Using
    End Sub
End Class
