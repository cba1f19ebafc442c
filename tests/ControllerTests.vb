Imports VisualPVTCore
Imports VisualPVT

''' <summary>A correlation made for these tests: its value is the sum of its inputs.</summary>
Public Class SumOf
    Inherits Correlation

    ''' <summary>
    ''' Each id is registered as an input in the order given; the first test passes Bg twice, with
    ''' BgCalc beside it, to see how GetAllNeeded treats a repeat and that pair.
    ''' </summary>
    Public Sub New(ByVal id As PVTEnum, ParamArray inputs() As PVTEnum)
        MyBase.New(id, "sum for " & id.ToString)
        For Each i In inputs
            Input(i)
        Next
    End Sub

    ''' <summary>One input with its unit and range.</summary>
    Public Sub New(ByVal id As PVTEnum, ByVal input As PVTEnum, ByVal unit As String, ByVal inf As Double, ByVal sup As Double)
        MyBase.New(id, "range of " & input.ToString)
        ' `Me.` is required here: the parameter named input hides the inherited Input method, so a
        ' bare `Input(...)` would try to index the PVTEnum parameter instead.
        Me.Input(input, unit, inf, sup)
    End Sub

    ''' <summary>
    ''' Adds f.Val of every input the base class reports as needed. For example, with Pressure 1 and
    ''' Pressure_Pseudocritical 2, a root on those two yields 3.
    ''' </summary>
    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        ' A Double starts at 0, so a correlation with no needed inputs evaluates to 0.
        Dim total As Double
        For Each i As PVTEnum In GetAllNeeded()
            total += f.Val(i)
        Next
        Return total
    End Function
End Class

Public Class ControllerTests
    ''' <summary>
    ''' xUnit builds a new ControllerTests for each test, so every test starts from an empty
    ''' Controller.
    ''' </summary>
    Private ReadOnly app As New Controller

    Public Sub New()
        ' UnitsConverter is called through the class rather than an instance, so units chosen by
        ' one test would otherwise carry into the next.
        UnitsConverter.RestoreDefaultUnits()
    End Sub

    ''' <summary>
    ''' Casts each boxed id to PVTEnum and takes its name, so the assertions compare ordered lists
    ''' of strings.
    ''' </summary>
    Private Shared Function Names(ByVal ids() As Object) As IEnumerable(Of String)
        Return ids.Select(Function(id) CType(id, PVTEnum).ToString)
    End Function

    ''' <summary>
    ''' Selects the correlation just added as the root by taking the last index in its root factory.
    ''' This assumes AddCorr appends, so a second Z_Factor correlation is chosen at index 1.
    ''' </summary>
    Private Sub Choose(ByVal corr As Correlation)
        app.AddCorr(corr, "")
        app.AddSelRootCorr(corr.PropID, app.GetRootFactory(corr.PropID).Corrs.Count - 1)
    End Sub

    <Fact>
    Public Sub AllNeededDropsRsoWithoutABubblePointNodeThatNeedsItAndBgCalcBesideBg()
        ' The root asks for Pb, Rso, Bg, BgCalc and Bg again. With no bubble-point child needing
        ' Rso, only Pb and Bg are expected: Rso is dropped, BgCalc is dropped beside Bg, and the
        ' repeated Bg appears once.
        Choose(New SumOf(PVTEnum.BO, PVTEnum.Pb, PVTEnum.Rso, PVTEnum.Bg, PVTEnum.BgCalc, PVTEnum.Bg))
        Assert.Equal({"Pb", "Bg"}, Names(app.GetAllNeeded()))
        ' The Pb correlation is only added, not chosen as a root; SetSelChildCorr at index 0 makes
        ' it the child under the Pb input, which brings its Rso input in between Pb and Bg.
        app.AddCorr(New SumOf(PVTEnum.Pb, PVTEnum.Rso), "")
        app.SetSelChildCorr(PVTEnum.Pb, 0)
        Assert.Equal({"Pb", "Rso", "Bg"}, Names(app.GetAllNeeded()))
    End Sub

    <Fact>
    Public Sub APseudoCriticalRootNeedsNoZFactor()
        ' A Pressure_Pseudocritical root that lists Z_Factor and Temperature needs only
        ' Temperature; the Z factor input is not asked for.
        Choose(New SumOf(PVTEnum.Pressure_Pseudocritical, PVTEnum.Z_Factor, PVTEnum.Temperature))
        Assert.Equal({"Temperature"}, Names(app.GetAllNeeded()))
    End Sub

    <Fact>
    Public Sub TabNodesAreTheInputsAllTreesShareInOrder()
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Temperature_Pseudocritical, PVTEnum.Temperature, PVTEnum.Pressure))
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Temperature, PVTEnum.Pressure))
        ' Only inputs common to both trees remain (Temperature_Pseudocritical is in one only). The
        ' expected order puts Pressure first, although both correlations list Temperature first.
        Assert.Equal({"Pressure", "Temperature"}, Names(app.GetTabNodes()))
    End Sub

    <Fact>
    Public Sub RangesAreIntersectedInTheSharedUnitOrElseInTheFluidsUnit()
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Pressure, "MPa", 1, 10))
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Pressure, "MPa", 5, 20))
        Dim f As New Fluids
        app.SetRanges(f)
        ' Both ranges are in MPa, so the intersection stays in MPa: [max(1,5), min(10,20)] =
        ' [5,10].
        Assert.Equal({"MPa", "5", "10"}, {f.Item(PVTEnum.Pressure).UnitCurr, CStr(f.Item(PVTEnum.Pressure).Inf), CStr(f.Item(PVTEnum.Pressure).Sup)})
        ' Clear empties the selection so the temperature case starts without the pressure roots.
        app.Clear()
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Temperature, "K", 300, 400))
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Temperature, "°C", 50, 200))
        f = New Fluids
        app.SetRanges(f)
        Dim t = f.Item(PVTEnum.Temperature)
        Assert.Equal("K", t.UnitCurr)
        ' The units differ, so the intersection is taken in the Fluids unit, K. 50–200 °C becomes
        ' 323.15–473.15 K; intersected with 300–400 K this gives 323.15–400. Rounding to 9 places
        ' absorbs conversion error.
        Assert.Equal({323.15, 400.0}, {Math.Round(t.Inf, 9), Math.Round(t.Sup, 9)})
    End Sub

    <Fact>
    Public Sub ATreeEvaluatesItsChildBeforeItsRoot()
        ' The root computes Z_Factor as Pressure_Pseudocritical plus Pressure; the child computes
        ' Pressure_Pseudocritical from Temperature_Pseudocritical alone.
        Choose(New SumOf(PVTEnum.Z_Factor, PVTEnum.Pressure_Pseudocritical, PVTEnum.Pressure))
        app.AddCorr(New SumOf(PVTEnum.Pressure_Pseudocritical, PVTEnum.Temperature_Pseudocritical), "")
        app.SetSelChildCorr(PVTEnum.Pressure_Pseudocritical, 0)
        Dim f As New Fluids
        f.Val(PVTEnum.Pressure) = 1
        f.Val(PVTEnum.Temperature_Pseudocritical) = 2
        ' The child runs first and writes 2 into f; the root then sums 2 + 1 = 3. Eval returns the
        ' root's value, and both results stay in f.
        Assert.Equal(3.0, app.Eval(f))
        Assert.Equal(2.0, f.Val(PVTEnum.Pressure_Pseudocritical))
        Assert.Equal(3.0, f.Val(PVTEnum.Z_Factor))
    End Sub

    <Fact>
    Public Sub AnRsoCorrelationIsAlsoOfferedForTheBubblePointThroughItsProxy()
        Dim rso As New SumOf(PVTEnum.Rso, PVTEnum.bubblePoint)
        app.AddCorr(rso, "rso.corr")
        ' Adding an Rso correlation also puts a GasOilRatioProxy first among the Pb roots,
        ' carrying the Rso correlation's name and the file name passed to AddCorr.
        Dim proxy = Assert.IsType(Of GasOilRatioProxy)(app.GetRootFactory(PVTEnum.Pb).Corrs(0))
        Assert.Equal({rso.Name, "rso.corr"}, {proxy.Name, proxy.FileName})
        Dim f As New Fluids
        f.Val(PVTEnum.bubblePoint) = 20
        f.Val(PVTEnum.Pressure) = 10
        ' A pressure off the table leaves the bubble point as it is.
        Assert.Equal(20.0, proxy.Eval(f))
        ' A tabulated pressure below the bubble point takes its place, and the bubble point stays.
        f.Item(PVTEnum.Pressure).IsTabulated = True
        ' Pressure 10 is tabulated and below the bubble point 20, so the proxy returns 10.
        Assert.Equal(10.0, proxy.Eval(f))
        ' Rs holds 10, the Rso sum taken with the pressure in place of the bubble point.
        Assert.Equal(10.0, f.Val(PVTEnum.Rs))
        ' The substitution does not remain in f: the bubble point reads 20 after the call.
        Assert.Equal(20.0, f.Val(PVTEnum.bubblePoint))
        f.Val(PVTEnum.Pressure) = 30
        ' A tabulated pressure of 30 lies above the bubble point of 20, so the bubble point is
        ' returned.
        Assert.Equal(20.0, proxy.Eval(f))
    End Sub
End Class
