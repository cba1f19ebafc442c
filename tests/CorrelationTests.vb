Imports VisualPVTCore
Imports VisualPVT

''' <summary>
''' The shipped correlations, loaded from the built layout as CorrelationGui.ReInit loads them, and
''' evaluated through Correlation.Eval against values worked out by hand.
''' </summary>
Public Class CorrelationTests
    Public Sub New()
        UnitsConverter.RestoreDefaultUnits()
    End Sub

    Friend Shared Function Load(ByVal fluid As String, ByVal name As String) As Correlation
        Dim dll = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fluid, Controller.DIR_CORR_DLL, name & ".dll")
        Dim compiler As New CorrelationCompiler(fluid, Sub(msg) Throw New Exception(msg))
        Return compiler.CompileFromAssembly(Reflection.Assembly.Load(IO.File.ReadAllBytes(dll)))
    End Function

    ''' <summary>
    ''' 9.2 MPa (or 18.4) over 4.6 MPa and 26.85 °C (300 K) over 200 K: reduced pressure 2 (or 4)
    ''' and temperature 1.5, where the Standing and Katz chart reads Z near 0.82 (or 0.77). The
    ''' temperature reaches the correlation converted into its own kelvins.
    ''' </summary>
    <Theory>
    <InlineData("ZFactorRCByStandingAndKatz1942", 9.2, 0.82147)>
    <InlineData("ZFactorRCByDranchuk1974", 9.2, 0.82063)>
    <InlineData("ZFactorRCByDranchukAbuKassem1975", 9.2, 0.82147)>
    <InlineData("ZFactorRCByHallYarborough1973", 18.4, 0.7734)>
    Public Sub GasZFactorAtReducedTemperature1_5(ByVal name As String, ByVal pressure As Double, ByVal z As Double)
        Dim corr = Load(PvtHelpers.GasFluid, name)
        Dim f As New Fluids
        f.Item(PVTEnum.Pressure).ConvertTo("MPa")
        f.Item(PVTEnum.Pressure_Pseudocritical).ConvertTo("MPa")
        f.Item(PVTEnum.Temperature).ConvertTo("°C")
        f.Val(PVTEnum.Pressure) = pressure
        f.Val(PVTEnum.Pressure_Pseudocritical) = 4.6
        f.Val(PVTEnum.Temperature) = 26.85
        f.Val(PVTEnum.Temperature_Pseudocritical) = 200
        Assert.Equal(PVTEnum.Z_Factor, corr.PropID)
        Assert.InRange(corr.Eval(f), z - 0.0002, z + 0.0001)
        Assert.InRange(f.Val(PVTEnum.Z_Factor), z - 0.0002, z + 0.0001)
    End Sub

    ''' <summary>Relative roughness 0.05/100 and Reynolds number 100000 give f = 0.020327.</summary>
    <Fact>
    Public Sub ColebrookFrictionFactor()
        Dim corr = Load(PvtHelpers.PipeFluid, "FrictionFByColebrook")
        Dim f As New Fluids
        f.Val(PVTEnum.Inside_Diameter) = 100
        f.Val(PVTEnum.Roughness) = 0.05
        f.Val(PVTEnum.Reynolds_Number) = 100000
        Assert.InRange(corr.Eval(f), 0.020326, 0.020328)
    End Sub
End Class
