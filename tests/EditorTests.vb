Imports VisualPVTCore
Imports VisualPVT

Public Class EditorTests
    Public Sub New()
        UnitsConverter.RestoreDefaultUnits()
    End Sub

    Private Shared Function Row(ByVal ed As CorrelationEditor, ByVal pvt As PVTEnum) As DataGridViewRow
        ' Rows are matched by their PVTEnum Tag; First throws if the editor shows no row for pvt.
        Return ed.codeInput_.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, PVTEnum) = pvt)
    End Function

    ''' <summary>Ticks the input row of pvt with a click on its check box.</summary>
    Private Shared Sub Tick(ByVal ed As CorrelationEditor, ByVal pvt As PVTEnum)
        ' Cells(1) is the check box column, which the reopening test reads back as "True".
        Click(Row(ed, pvt).Cells(1))
    End Sub

    ''' <summary>
    ''' A new gas correlation for Z_Factor = pressure / temperature, with the temperature taken in
    ''' °C from 10 to 90.
    ''' </summary>
    Private Shared Function NewRatio() As CorrelationEditor
        ' An empty file name opens the editor on a new correlation instead of a source file.
        Dim ed As New CorrelationEditor(New Controller, PvtHelpers.GasFluid, "")
        ed.Show()
        ' The combo index is looked up in the editor's private rootItems list, so that list and
        ' the combo's items must be in the same order.
        ed.cboRoot_.ComboBox.SelectedIndex = CType(GetField(ed, "rootItems"), ArrayList).IndexOf(PVTEnum.Z_Factor)
        Tick(ed, PVTEnum.Pressure)
        Tick(ed, PVTEnum.Temperature)
        Dim t = Row(ed, PVTEnum.Temperature)
        ' The columns after the check box are lower bound, upper bound, unit and variable name;
        ' the reopening test reads them back as 10, 90, °C and temperature.
        Choose(t.Cells(4), "°C")
        t.Cells(2).Value = 10
        t.Cells(3).Value = 90
        ed.editCorrName_.Text = "Ratio"
        ' The formula replaces the text 0.0# in the generated code; it uses the rows' variable
        ' names, pressure and temperature.
        ed.codeEdit_.Text = ed.codeEdit_.Text.Replace("0.0#", "pressure / temperature")
        Return ed
    End Function

    <Fact>
    Public Sub CompileBuildsACorrelationThatEvaluatesTheFormula()
        ' Dialogs closes and records each modal dialog, and disposing it closes every form still
        ' open.
        Using dialogs As New Dialogs
            Dim ed = NewRatio()
            ed.btnCompile_.PerformClick()
            ' Compile errors are logged as "Line n: ...", so a log without "Line" means the build
            ' succeeded.
            Assert.DoesNotContain("Line", ed.codeLog_.Text)
            ' BuildSource turns the formula into the full class source, which is compiled here
            ' separately so the result can be evaluated.
            Dim source = CStr(CallPrivate(ed, "BuildSource", ed.codeEdit_.Text))
            Dim corr = New CorrelationCompiler(PvtHelpers.GasFluid, Sub(m) Throw New Exception(m)).CompileFromSource(source)
            Assert.Equal({"Ratio", "Z_Factor"}, {corr.Name, corr.PropID.ToString})
            Dim f As New Fluids
            f.Val(PVTEnum.Pressure) = 10
            f.Item(PVTEnum.Temperature).ConvertTo("°C")
            f.Val(PVTEnum.Temperature) = 4
            ' The temperature is entered in °C, the unit chosen for the input, and 10 / 4 = 2.5
            ' shows it arrived unconverted.
            Assert.Equal(2.5, CDbl(corr.Eval(f)), 9)
            ' A formula with an error logs the compiler's message with its line in the formula.
            ed.codeEdit_.Text = ed.codeEdit_.Text.Replace("pressure / temperature", "pressure / volume")
            ed.btnCompile_.PerformClick()
            Assert.StartsWith("Line 5: ", ed.codeLog_.Text)
            Assert.Contains("'volume'", ed.codeLog_.Text)
            ' Compile errors go to the log only, and no dialog is opened.
            Assert.Empty(dialogs.Texts)
            ed.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub UnsavedWorkIsOfferedForSavingAndKeptWhenTheSaveIsLeft()
        Using dialogs As New Dialogs
            Dim ed = NewRatio()
            ' A space typed after the variable: the first capitalizes the name, the second leaves
            ' the row its own name, which keeps the earlier changes unsaved.
            ed.codeInput_.CurrentCell = Row(ed, PVTEnum.Pressure).Cells(5)
            ' BeginEdit(True) selects the cell's text, and each space is appended to the editing
            ' control as typed.
            ed.codeInput_.BeginEdit(True)
            For Each key In "  "
                ed.codeInput_.EditingControl.Text &= key
            Next
            ' New asks before it drops the work; Cancel keeps it.
            dialogs.Answer = DialogResult.Cancel
            ' With Cancel as the answer, the only dialog is the confirmation, and the name Ratio
            ' stays in place.
            ed.btnNew_.PerformClick()
            Assert.Equal({"Exit Confirm"}, dialogs.Texts)
            Assert.Equal("Ratio", ed.editCorrName_.Text)
            ' Yes, then no file name: the editor stays open.
            dialogs.Answer = DialogResult.Yes
            ed.Close()
            ' Yes leads to the Save As dialog. Dialogs closes it without a file, so the save does
            ' not happen and the form is not disposed.
            Assert.Equal({"Exit Confirm", "Exit Confirm", "Save As"}, dialogs.Texts)
            Assert.False(ed.IsDisposed)
            ed.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ASourceTheEditorWroteOpensWithItsRootNameInputsRangesAndUnits()
        Using dialogs As New Dialogs
            Dim built = NewRatio()
            built.btnCompile_.PerformClick()
            ' The file name is the root followed by the correlation name.
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "Z_Factor.Ratio.corr")
            IO.File.WriteAllText(file, CStr(CallPrivate(built, "BuildSource", built.codeEdit_.Text)))
            built.Dispose()
            Dim ed As New CorrelationEditor(New Controller, PvtHelpers.GasFluid, file)
            Assert.Equal("Z_Factor", ed.cboRoot_.Text)
            Assert.Equal("Ratio", ed.editCorrName_.Text)
            ' checkedProps and varNames are private lists that the editor rebuilds from the source
            ' it reads.
            Assert.Equal({"Pressure", "Temperature"}, CType(GetField(ed, "checkedProps"), ArrayList).Cast(Of String)())
            Assert.Equal({"pressure", "temperature"}, CType(GetField(ed, "varNames"), ArrayList).Cast(Of String)())
            Dim t = Row(ed, PVTEnum.Temperature)
            ' Columns 1 to 5 of the temperature row come back as written: ticked, 10 to 90, in °C,
            ' named temperature.
            Assert.Equal({"True", "10", "90", "°C", "temperature"}, Enumerable.Range(1, 5).Select(Function(i) CStr(t.Cells(i).Value)))
            Assert.Empty(dialogs.Texts)
            ed.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ASourceNotInTheEditorsFormatOpensAsANewCorrelationWithAnError()
        Using dialogs As New Dialogs
            Dim shipped = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, PvtHelpers.GasFluid, "ZFactorRCByStandingAndKatz1942.corr")
            Dim ed As New CorrelationEditor(New Controller, PvtHelpers.GasFluid, shipped)
            ' A shipped source not in the editor's own format produces exactly one dialog; the
            ' editor then shows no root and no ticked inputs.
            Assert.Single(dialogs.Texts)
            Assert.Equal(-1, ed.cboRoot_.SelectedIndex)
            Assert.Empty(CType(GetField(ed, "checkedProps"), ArrayList))
            ed.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub EditOnANodeWhoseSourceIsMissingSaysSo()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "visualpvt-missing-source")
        ' Only the compiled assembly is copied into the folder; the matching .corr source is left
        ' out.
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, Controller.DIR_CORR_DLL))
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, PvtHelpers.GasFluid, Controller.DIR_CORR_DLL, "ZFactorRCByDranchuk1974.dll"),
                     IO.Path.Combine(folder, Controller.DIR_CORR_DLL, "ZFactorRCByDranchuk1974.dll"), True)
        Dim app As New Controller
        app.ClearConfig()
        ' ClearConfig comes first so that only this source folder is set; OpenTab then runs
        ' without clearing it, so the tab loads from the folder.
        app.CorrSrcDir(PvtHelpers.GasFluid) = folder
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.GasFluid, clearConfig:=False)
            ' Selects the first correlation under the first root.
            gui.corrTree_.SelectedNode = gui.corrTree_.Nodes(0).Nodes(0)
            gui.ShowCorrEdit()
            ' The message names the .corr path expected next to the assembly's folder.
            Assert.Contains(IO.Path.Combine(folder, "ZFactorRCByDranchuk1974.corr"), dialogs.Texts.Single())
            gui.FindForm().Close()
        End Using
        ' Clears the configuration so later tests do not load from this folder.
        app.ClearConfig()
    End Sub
End Class
