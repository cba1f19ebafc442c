' Computes the gas compressibility factor Z from pressure, temperature and their pseudocritical
' values. The constructor registers these four inputs with their units. DoEvaluate reads them from
' the fluid and passes them to DoEval, which forms reduced pressure and temperature, builds
' coefficients, and solves iteratively for Z.
Imports VisualPVTCore

''' <summary>
''' gas Z-factor correlation by Dranchuk and Abu Kassem (1975)
''' </summary>
Public Class ZFactorRCByDranchukAbuKassem1975
    Inherits VisualPVTCore.GasCorrelation

    Public Sub New()
        MyBase.New(PVTEnum.Z_Factor, "Dranchuk, Abu-Kassem (1975)", "")

        Input(PVTEnum.Pressure, 0.0, 0.0, "MPa")
        Input(PVTEnum.Temperature, 0.0, 0.0, "K")

        Input(PVTEnum.Pressure_Pseudocritical, 0.0, 0.0, "MPa")
        Input(PVTEnum.Temperature_Pseudocritical, 0.0, 0.0, "K")

    End Sub

    Protected Overrides Function DoEvaluate(ByRef f As VisualPVTCore.Fluids) As Double

        Return DoEval(f.Val(PVTEnum.Pressure), f.Val(PVTEnum.Temperature),
                       f.Val(PVTEnum.Pressure_Pseudocritical), f.Val(PVTEnum.Temperature_Pseudocritical))
    End Function
    Public Function DoEval(ByVal P As Double, ByVal T As Double, _
                           ByVal P_pcr As Double, ByVal T_pcr As Double) As Double

        Dim Pr As Double = P / P_pcr
        Dim Tr As Double = T / T_pcr
        Dim z_pc_0 As Double
        Dim A1 As Double
        Dim A2 As Double
        Dim A3 As Double
        Dim A4 As Double
        Dim A5 As Double
        Dim A6 As Double
        Dim A7 As Double
        Dim A8 As Double
        Dim B1 As Double
        Dim A9 As Double
        ' Reduced density for a trial Z, 0.27·Pr/(Z·Tr): for example, Pr = 2 and Tr = 1.5 at Z =
        ' 0.9 give 0.4.
        Dim f_rho As Func(Of Double, Double) = Function(r As Double) (0.27 * Pr / r / Tr)

        z_pc_0 = 0.3265
        A1 = -1.07
        A2 = -0.5339
        A3 = 0.01569
        A4 = -0.05165
        A5 = 0.5475
        A6 = -0.7361
        A7 = 0.1844
        A8 = 0.1056
        B1 = 0.6134
        A9 = 0.721

        ' C1 to C4 depend only on Tr, so they are fixed before the solve and reused on each trial
        ' Z.
        Dim C1 As Double = z_pc_0 + A1 / Tr + A2 / Tr ^ 3 + A3 / Tr ^ 4 + A4 / Tr ^ 5
        Dim C2 As Double = A5 + A6 / Tr + A7 / Tr ^ 2
        Dim C3 As Double = A8 * (A6 / Tr + A7 / Tr ^ 2)
        Dim C4 As Double = B1 / Tr ^ 3

        Dim Sub_Z As Func(Of Double, Double) = _
            Function(Z As Double) (Z - (1.0 + C1 * (f_rho(Z)) + C2 * (f_rho(Z)) ^ 2 - _
                                         C3 * (f_rho(Z)) ^ 5 + C4 * (1 + A9 * (f_rho(Z)) ^ 2) * (f_rho(Z)) ^ 2 * Math.Exp(-A9 * (f_rho(Z)) ^ 2)))

        ' Sub_Z is zero where Z equals the correlation's value at its own reduced density, so its
        ' root is the answer.
        Return VisualPVTCore.NonlinearSolvers.Solve(Sub_Z, 0.0001, 2, 0.0001, 100)

    End Function

End Class
