' Estimates a gas compressibility factor with the Hall & Yarborough (1973) correlation: DoEvaluate
' reads pressure, temperature and their pseudocritical values from a Fluids object, and DoEval
' solves the correlation's implicit equation for z numerically.
Imports VisualPVTCore

Public Class ZFactorRCByHallYarborough1973
    Inherits GasCorrelation

    Public Sub New()
        MyBase.New(PVTEnum.Z_Factor,
        "Hall & Yarborough (1973)",
        "")

        Input(PVTEnum.Pressure, 13.8, 94.3, "MPa")
        Input(PVTEnum.Temperature, 310.9, 425.9, "K")

        Input(PVTEnum.Pressure_Pseudocritical, 0, 0, "MPa")
        Input(PVTEnum.Temperature_Pseudocritical, 0, 0, "K")
    End Sub

    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        Return DoEval(f.Val(PVTEnum.Pressure), f.Val(PVTEnum.Temperature), f.Val(PVTEnum.Pressure_Pseudocritical), f.Val(PVTEnum.Temperature_Pseudocritical))
    End Function

    Public Function DoEval(P As Double, T As Double, Ppcr As Double, Tpcr As Double) As Double

        ' t0 is the reciprocal reduced temperature and p0 the reduced pressure; for example, Tpcr
        ' 210 K at T 350 K gives t0 = 0.6.
        Dim t0 = Tpcr / T
        Dim p0 = P / Ppcr

        Dim a = 14.76 * t0 - 9.76 * t0 ^ 2 + 4.58 * t0 ^ 3
        Dim b = 90.7 * t0 - 242.2 * t0 ^ 2 + 42.4 * t0 ^ 3
        Dim c = 1.18 + 2.82 * t0

        Dim Y As Func(Of Double, Double) =
            Function(z) 0.06125 * t0 * p0 / z * Math.Exp(-1.2 * (1 - t0) ^ 2)

        ' fn is zero at the z that equals the correlation's expression in Y(z), so its root is the
        ' compressibility factor.
        Dim fn As Func(Of Double, Double) =
            Function(z) z -
            ((1 + Y(z) + Y(z) ^ 2 - Y(z) ^ 3) / (1 - Y(z)) ^ 3 - a * Y(z) + b * Y(z) ^ c)

        ' Y(1) is the z where Y reaches 1; below it (1 - Y)^3 changes sign, so the bracket starts
        ' just above it.
        Return NonlinearSolvers.Solve(fn, Y(1) + 0.0001, 2, 0.0001, 100)
    End Function
End Class
