Imports VisualPVTCore

Public Class CoreTests
    Public Sub New()
        UnitsConverter.RestoreDefaultUnits()
    End Sub

    <Fact>
    Public Sub UnitsConvertWithOffsetsBothWays()
        ' 100 °C × 9/5 + 32 = 212 °F; the reverse call has to remove the offset before scaling.
        Assert.Equal(212.0, unitsTemp_.Convert("°C", "°F", 100), 9)
        Assert.Equal(100.0, unitsTemp_.Convert("°F", "°C", 212), 9)
        ' 300 K − 273.15 = 26.85 °C, then × 1.8 + 32 = 80.33 °F.
        Assert.Equal(80.33, unitsTemp_.Convert("K", "°F", 300), 9)
        ' The same name, known or not, passes the number through; one unknown name throws.
        Assert.Equal(5.0, unitsTemp_.Convert("bbl", "bbl", 5))
        ' Two different names, both unknown to the temperature units, pass through as well; only a
        ' mix of a known and an unknown name throws.
        Assert.Equal(5.0, unitsTemp_.Convert("bbl", "ft", 5))
        Assert.Throws(Of NullReferenceException)(Function() unitsTemp_.Convert("K", "ft", 5))
    End Sub

    <Fact>
    Public Sub ValueConvertsItsMagnitudeAndBoundsTogether()
        Dim v As New Value(unitsTemp_)
        ' Bounds are set in K, like the magnitude, so a single ConvertTo must move all three.
        v.Magnitude = 300 : v.Inf = 273.15 : v.Sup = 373.15
        ' 300 K − 273.15 = 26.85 °C; the bounds 273.15 and 373.15 K become 0 and 100 °C.
        Assert.Equal(26.85, v.ConvertTo("°C"), 9)
        Assert.Equal({0.0, 100.0}, {Math.Round(v.Inf, 9), Math.Round(v.Sup, 9)})
        ' An unknown unit leaves the value where it was and gives it back.
        Assert.Equal(26.85, v.ConvertTo("ft"), 9)
        ' The failed conversion leaves the current unit at °C, set by the earlier call.
        Assert.Equal("°C", v.UnitCurr)
    End Sub

    <Fact>
    Public Sub ValueCopyTakesTheUnitsOfAnEmptyTargetAndConvertsIntoAnotherUnit()
        Dim source As New Value(unitsTemp_)
        source.ConvertTo("°C")
        ' The magnitude is set after ConvertTo, so 100 is in °C.
        source.Magnitude = 100
        Dim empty As New Value
        ' A Value built without units takes the source's °C and its magnitude unchanged.
        source.CopyTo(empty)
        Assert.Equal("°C", empty.UnitCurr)
        Assert.Equal(100.0, empty.Magnitude)
        Dim fahrenheit As New Value(unitsTemp_)
        fahrenheit.ConvertTo("°F")
        source.CopyTo(fahrenheit)
        ' A target already in °F receives the converted magnitude: 100 °C = 212 °F.
        Assert.Equal(212.0, fahrenheit.Magnitude, 9)
    End Sub

    <Fact>
    Public Sub SolveFindsTheRootFromTheNegativeSide()
        ' f(0) = −2 is negative, and the root is expected within 1e-6 below √2 and never above it,
        ' approached from the negative side.
        Dim root = NonlinearSolvers.Solve(Function(x) x * x - 2, 0, 2, 0.000001, 100)
        Assert.InRange(root, Math.Sqrt(2) - 0.000001, Math.Sqrt(2))
        ' A decreasing function is searched from its right end.
        Assert.Equal(1.0, NonlinearSolvers.Solve(Function(x) 1 - x, 0, 4, 0.000001, 100), 5)
    End Sub

    <Fact>
    Public Sub SolveRefusesBoundsOfOneSignAndStopsAtItsIterationLimit()
        ' x² + 1 is positive at −1 and at 1, so no sign change brackets a root and the call throws
        ' with this message.
        Dim bad = Assert.ThrowsAny(Of Exception)(Function() NonlinearSolvers.Solve(Function(x) x * x + 1, -1, 1, 0.000001, 100))
        Assert.Equal("Bad left and right bounds!", bad.Message)
        ' A zero at a bound is refused as well.
        Assert.ThrowsAny(Of Exception)(Function() NonlinearSolvers.Solve(Function(x) x, 0, 1, 0.000001, 100))
        ' x − 0.3 is bracketed on [0,1], but three iterations are expected to fall short of the
        ' 1e-6 tolerance, so the iteration limit throws.
        Dim slow = Assert.ThrowsAny(Of Exception)(Function() NonlinearSolvers.Solve(Function(x) x - 0.3, 0, 1, 0.000001, 3))
        Assert.Contains("Maximum number of iterations", slow.Message)
    End Sub
End Class
