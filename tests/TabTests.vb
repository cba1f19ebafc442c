Imports VisualPVTCore
Imports VisualPVT

Public Class TabTests
    ''' <summary>Ticks the four Z-factor correlations and takes pressure from 1 to 20 MPa.</summary>
    Private Shared Function EvaluateGas(Optional ByVal clearConfig As Boolean = True) As CorrelationGui
        ' clearConfig is passed through so a test can start from a prepared configuration.
        Dim gui = OpenTab(PvtHelpers.GasFluid, clearConfig)
        TickRoot(gui, "Z_Factor")
        ' Ticking the root adds each of its four correlations to the controller.
        Assert.Equal(4, gui.app_.Count)
        ' From 1 to 20 in steps of 1 gives 20 points per curve.
        SetRange(gui, 1, 20, 1)
        ' Column 4 of the range row holds the unit; for pressure it defaults to MPa.
        Assert.Equal("MPa", gui.tabGrid_.Rows(0).Cells(4).Value)
        ' Column 2 of an input row holds the value, in that row's default unit; the unit test
        ' converts this 300 to 26.85 °C, so it is in K.
        InputRow(gui, PVTEnum.Temperature).Cells(2).Value = 300
        InputRow(gui, PVTEnum.Pressure_Pseudocritical).Cells(2).Value = 4.6
        InputRow(gui, PVTEnum.Temperature_Pseudocritical).Cells(2).Value = 200
        gui.btnEval_.PerformClick()
        Return gui
    End Function

    <Fact>
    Public Sub EvaluateDrawsOneCurvePerTickedCorrelationAndListsTheResults()
        Using dialogs As New Dialogs
            Dim gui = EvaluateGas()
            Dim curves = gui.chart_.GraphPane.CurveList
            ' There is one curve per ticked correlation, each with 20 points, and one result row
            ' per point.
            Assert.Equal(4, curves.Count)
            Assert.All(curves, Sub(c) Assert.Equal(20, c.Points.Count))
            Assert.Equal(20, gui.resGrid_.Rows.Count)
            ' Whole numbers below zero keep their sign in the list.
            Choose(gui.tabGrid_.Rows(0).Cells(0), "Temperature")
            Choose(gui.tabGrid_.Rows(0).Cells(4), "°C")
            ' With temperature in °C, −10 to 10 in steps of 10 gives three rows, and the listed X
            ' values keep their minus sign.
            SetRange(gui, -10, 10, 10)
            gui.btnEval_.PerformClick()
            Assert.Equal({"-10", "0", "10"}, gui.resGrid_.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
            Assert.Empty(dialogs.Texts)
            gui.FindForm().Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheNextStartRestoresTheSelectionRangeAndInputs()
        Using dialogs As New Dialogs
            ' Evaluating and closing the form is what saves the state that the reopened tab reads.
            EvaluateGas().FindForm().Close()
            Dim gui = OpenTab(PvtHelpers.GasFluid, clearConfig:=False)
            Assert.Equal(4, gui.app_.Count)
            Assert.All(gui.corrTree_.Nodes(0).Nodes.Cast(Of TreeNode)(), Sub(n) Assert.True(n.Checked))
            ' Columns 1 to 4 of the range row are From, To, Step and unit.
            Assert.Equal({"1", "20", "1", "MPa"}, Enumerable.Range(1, 4).Select(Function(i) CStr(gui.tabGrid_.Rows(0).Cells(i).Value)))
            Assert.Equal("300", CStr(InputRow(gui, PVTEnum.Temperature).Cells(2).Value))
            Assert.Equal("4.6", CStr(InputRow(gui, PVTEnum.Pressure_Pseudocritical).Cells(2).Value))
            Assert.Equal("200", CStr(InputRow(gui, PVTEnum.Temperature_Pseudocritical).Cells(2).Value))
            Assert.Empty(dialogs.Texts)
            gui.FindForm().Close()
        End Using
    End Sub

    <Fact>
    Public Sub EvaluateKeepsTheLastTabAndTheLanguage()
        Using dialogs As New Dialogs
            Dim app As New Controller
            app.ClearConfig()
            app.SetConfig(Config.LastTabViewIndex, "1")
            ' The language is saved as the text of the enum value.
            app.SetConfig(Config.Language, CStr(Language.Russian))
            EvaluateGas(clearConfig:=False).FindForm().Close()
            Assert.Equal(1, app.GetConfigDef(Config.LastTabViewIndex, 0))
            ' Default 1 is passed, so reading back the expected 0 shows a stored value exists and
            ' evaluating left it alone.
            Assert.Equal(0, app.GetConfigDef(Config.Language, 1))
        End Using
    End Sub

    <Fact>
    Public Sub TheGraphStepDrawsTheDependenciesWithGraphviz()
        ' Starting one second early allows for the coarse timestamps of some file systems.
        Dim started = Date.Now.AddSeconds(-1)
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.GasFluid)
            TickRoot(gui, "Z_Factor")
            ' Takes the newest temporary file written since the start that begins with "digraph
            ' g{"; Last throws if there is none.
            Dim dot = IO.Directory.GetFiles(IO.Path.GetTempPath()) _
                .Where(Function(f) IO.File.GetLastWriteTime(f) >= started) _
                .OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)) _
                .Select(Function(f) IO.File.ReadAllText(f)).Last(Function(t) t.StartsWith("digraph g{"))
            For Each name In {"pressure", "temperature", "pressure_Pseudocritical", "temperature_Pseudocritical"}
                ' Each input has an edge to Z, with the node names written with a lower-case first
                ' letter.
                Assert.Contains(String.Format("""{0}"" -> ""z_Factor""", name), dot)
            Next
            Assert.NotNull(gui.corrGraph_.Image)
            gui.FindForm().Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnitChoicesConvertTheRangeAndTheInputsAndLeaveZAsItWas()
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.GasFluid)
            TickRoot(gui, "Z_Factor")
            ' With Ppc 4.6 MPa, the range 4.6 to 18.4 in steps of 4.6 gives reduced pressures 1 to
            ' 4.
            SetRange(gui, 4.6, 18.4, 4.6)
            Dim temperature = InputRow(gui, PVTEnum.Temperature)
            temperature.Cells(2).Value = 300
            InputRow(gui, PVTEnum.Pressure_Pseudocritical).Cells(2).Value = 4.6
            InputRow(gui, PVTEnum.Temperature_Pseudocritical).Cells(2).Value = 200
            gui.btnEval_.PerformClick()
            ' Z values are rounded to 9 places so that conversion noise in the inputs does not
            ' fail the comparison.
            Dim z = Function() gui.chart_.GraphPane.CurveList.Select(Function(c) Enumerable.Range(0, c.Points.Count).Select(Function(i) Math.Round(c.Points(i).Y, 9)).ToArray()).ToArray()
            Dim before = z()
            Dim range = gui.tabGrid_.Rows(0)
            Choose(range.Cells(4), "bar")
            ' 1 MPa is 10 bar, so 4.6 and 18.4 MPa become 46 and 184 bar.
            Assert.Equal({46.0, 184.0}, {CDbl(range.Cells(1).Value), CDbl(range.Cells(2).Value)})
            ' The step is not converted and is set by hand to 46 bar, which equals the earlier 4.6
            ' MPa, so the X points stay the same.
            range.Cells(3).Value = 46
            Choose(temperature.Cells(3), "°C")
            ' 300 K − 273.15 = 26.85 °C.
            Assert.Equal(26.85, CDbl(temperature.Cells(2).Value), 9)
            gui.btnEval_.PerformClick()
            ' The same physical inputs in other units must give the same Z at every point.
            Assert.Equal(before, z())
            Assert.Empty(dialogs.Texts)
            gui.FindForm().Close()
        End Using
    End Sub

    ''' <summary>A correlation for the pseudo-critical pressure, Tpc / 40 MPa per K.</summary>
    Private Const PpcSource As String = "Imports VisualPVTCore
Public Class PpcFromTpc
    Inherits GasCorrelation
    Public Sub New()
        MyBase.New(PVTEnum.Pressure_Pseudocritical, ""Ppc from Tpc"", ""MPa"")
        Input(PVTEnum.Temperature_Pseudocritical, 0, 0, ""K"")
    End Sub
    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        Return f.Val(PVTEnum.Temperature_Pseudocritical) / 40
    End Function
End Class"

    <Fact>
    Public Sub AChildCorrelationComputesItsInputUntilToEditReleasesIt()
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.GasFluid)
            ' Compile failures raise an exception here, instead of being logged, so a bad source
            ' fails the test.
            Dim ppc = New CorrelationCompiler(PvtHelpers.GasFluid, Sub(m) Throw New Exception(m)).CompileFromSource(PpcSource)
            gui.app_.AddCorr(ppc, "PpcFromTpc.corr")
            ' RefreshGUI makes the added correlation appear in the input row's choices.
            gui.RefreshGUI()
            TickRoot(gui, "Z_Factor")
            Dim row = InputRow(gui, PVTEnum.Pressure_Pseudocritical)
            Dim choice = CType(row.Cells(1), DataGridViewComboBoxCell)
            ' The first item, "A editar", is the choice that leaves the input to be typed.
            Assert.Equal({"A editar", "Ppc from Tpc"}, choice.Items.Cast(Of String)())
            Choose(choice, "Ppc from Tpc")
            ' Choosing the correlation makes it the controller's node for Pressure_Pseudocritical.
            Assert.Equal("Ppc from Tpc", gui.app_.GetNode(PVTEnum.Pressure_Pseudocritical).Name)
            ' 9 to 10 in steps of 1 gives two points, at 9 and 10 MPa.
            SetRange(gui, 9, 10, 1)
            InputRow(gui, PVTEnum.Temperature).Cells(2).Value = 300
            InputRow(gui, PVTEnum.Temperature_Pseudocritical).Cells(2).Value = 200
            gui.btnEval_.PerformClick()
            ' The child's 5 MPa is written back, and Z at 10 MPa is taken at reduced pressure 2.
            Assert.Equal("5", CStr(row.Cells(2).Value))
            ' Point 1 is X = 10 MPa: 10 / 5 gives reduced pressure 2, and 300 / 200 gives reduced
            ' temperature 1.5, where Z is about 0.8215.
            Assert.InRange(gui.chart_.GraphPane.CurveList(2).Points(1).Y, 0.8213, 0.8216)
            ' Released, the child leaves a typed 4.6 MPa as it stands.
            Choose(choice, "A editar")
            ' Releasing the child removes the node, so the typed value is used as it stands.
            Assert.Null(gui.app_.GetNode(PVTEnum.Pressure_Pseudocritical))
            row.Cells(2).Value = 4.6
            gui.btnEval_.PerformClick()
            Assert.Equal("4.6", CStr(row.Cells(2).Value))
            Assert.Empty(dialogs.Texts)
            gui.FindForm().Close()
        End Using
    End Sub

    <Fact>
    Public Sub ThePipeTabEvaluatesColebrookOverAReynoldsNumberRange()
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.PipeFluid)
            TickRoot(gui, "Friction_Factor")
            ' The range row's X is switched from its default to Reynolds_Number.
            Choose(gui.tabGrid_.Rows(0).Cells(0), "Reynolds_Number")
            ' From 10000 to 100000 in steps of 45000 gives three points: 10000, 55000 and 100000.
            SetRange(gui, 10000, 100000, 45000)
            Assert.Equal("mm", InputRow(gui, PVTEnum.Inside_Diameter).Cells(3).Value)
            InputRow(gui, PVTEnum.Inside_Diameter).Cells(2).Value = 100
            ' 0.05 mm over 100 mm gives relative roughness 0.0005, so at Re 100000 the expected f
            ' is 0.020327.
            InputRow(gui, PVTEnum.Roughness).Cells(2).Value = 0.05
            gui.btnEval_.PerformClick()
            Dim curve = gui.chart_.GraphPane.CurveList.Single()
            Assert.Equal({10000.0, 55000.0, 100000.0}, Enumerable.Range(0, 3).Select(Function(i) curve.Points(i).X))
            Assert.InRange(curve.Points(2).Y, 0.020326, 0.020328)
            Assert.Empty(dialogs.Texts)
            gui.FindForm().Close()
        End Using
    End Sub

    <Fact>
    Public Sub ATabWithoutASavedSelectionOffersNothingToEvaluate()
        Using dialogs As New Dialogs
            Dim gui = OpenTab(PvtHelpers.GasFluid)
            ' A freshly cleared configuration has no ticked correlation, so Evaluate and the input
            ' grid stay disabled until a root is ticked.
            Assert.False(gui.btnEval_.Enabled)
            Assert.False(gui.inputGrid_.Enabled)
            TickRoot(gui, "Z_Factor")
            Assert.True(gui.btnEval_.Enabled)
        End Using
    End Sub
End Class
