Imports VisualPVTCore
Imports VisualPVT

Public Class ImportTests
    ''' <summary>Runs an import of folder for the gas tab's controller, as the Run button does.</summary>
    Private Shared Function Import(ByVal app As Controller, ByVal folder As String) As CorrelationImport
        ' The Run button works on the controller passed in, so the test can inspect that
        ' controller afterwards.
        Dim wnd As New CorrelationImport(app, PvtHelpers.GasFluid)
        wnd.Show()
        wnd.txtFolder_.Text = folder
        ' The run may touch the form only through Invoke, as the check here makes sure.
        Control.CheckForIllegalCrossThreadCalls = True
        wnd.btnRun_.PerformClick()
        ' The run is expected to re-enable Browse when it finishes, so messages are pumped until
        ' then, for at most 30 seconds.
        Dialogs.Pump(Function() wnd.btnBrowse_.Enabled)
        ' Turns the check off again for the tests that follow.
        Control.CheckForIllegalCrossThreadCalls = False
        Return wnd
    End Function

    <Fact>
    Public Sub ImportCompilesEachSourceRegistersItAndListsTheBrokenOne()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "visualpvt-import")
        ' A folder left from an earlier run would add assemblies and change the count asserted
        ' below.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        Dim shipped = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, PvtHelpers.GasFluid)
        For Each name In {"ZFactorRCByStandingAndKatz1942", "ZFactorRCByHallYarborough1973"}
            IO.File.Copy(IO.Path.Combine(shipped, name & ".corr"), IO.Path.Combine(folder, name & ".corr"))
        Next
        IO.File.WriteAllText(IO.Path.Combine(folder, "Broken.corr"), "Public Class Broken" & vbLf & "Inherits GasCorrelation" & vbLf & "End Class")
        UnitsConverter.RestoreDefaultUnits()
        Dim app As New Controller
        app.ClearConfig()
        Using dialogs As New Dialogs
            Dim wnd = Import(app, folder)
            ' Each row is read as "file: message" from the grid's first two columns.
            Dim rows = wnd.resGrid_.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & ": " & r.Cells(1).Value).ToList()
            Assert.Contains("ZFactorRCByStandingAndKatz1942.corr:  compiled succesfully", rows)
            Assert.Contains("ZFactorRCByHallYarborough1973.corr:  compiled succesfully", rows)
            Assert.Contains(rows, Function(r) r.StartsWith("Broken.corr: Line 2: ") And r.Contains("'GasCorrelation'"))
            ' Only the two sources that compiled are registered; their names are sorted because
            ' the list order is not asserted.
            Assert.Equal({"Hall & Yarborough (1973)", "Standing and Katz (1942)"}, app.GetRootCorrList(PVTEnum.Z_Factor).Cast(Of String)().OrderBy(Function(n) n))
            ' Assemblies are written into a DIR_CORR_DLL subfolder of the imported folder, one for
            ' each good source.
            Assert.Equal(2, IO.Directory.GetFiles(IO.Path.Combine(folder, Controller.DIR_CORR_DLL), "*.dll").Length)
            ' The import makes the folder the gas tab's source directory, and the next start reads
            ' from it.
            Assert.Equal(folder, app.CorrSrcDir(PvtHelpers.GasFluid))
            Assert.True(wnd.IsDirty)
            Assert.Equal({"Success"}, dialogs.Texts)
        End Using
        ' The next start loads the imported correlations from the folder.
        Using dialogs As New Dialogs
            ' The configuration is kept, so the tab loads the two imported correlations under its
            ' first root.
            Dim gui = OpenTab(PvtHelpers.GasFluid, clearConfig:=False)
            Assert.Equal(2, gui.corrTree_.Nodes(0).Nodes.Count)
        End Using
        app.ClearConfig()
    End Sub

    <Fact>
    Public Sub AMissingFolderIsReportedAndChangesNothing()
        Dim app As New Controller
        app.ClearConfig()
        Using dialogs As New Dialogs
            Dim wnd = Import(app, IO.Path.Combine(IO.Path.GetTempPath(), "visualpvt-no-such-folder"))
            Assert.Equal({"Folder not found"}, dialogs.Texts)
            ' A missing folder leaves the window not dirty.
            Assert.False(wnd.IsDirty)
        End Using
    End Sub
End Class
