' Computes the gas compressibility factor Z from pressure, temperature and their pseudocritical
' values. DoEvaluate reads the four inputs from the Fluids object and passes them to DoEval.
' DoEval forms the reduced values, builds a residual in Z and hands it to Solve for a root.
Imports VisualPVTCore
Imports VisualPVTCore.NonlinearSolvers

Public Class ZFactorRCByDranchuk1974
    Inherits GasCorrelation

    Public Sub New()
        MyBase.New(PVTEnum.Z_factor, "Dranchuk, Purvis and Robinson (1974)", "")
        Input(PVTEnum.Pressure, 0, 0, "MPa")
        Input(PVTEnum.Temperature, 0, 0, "K")

        Input(PVTEnum.Pressure_Pseudocritical, 0, 0, "MPa")
        Input(PVTEnum.Temperature_Pseudocritical, 0, 0, "K")
    End Sub

    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        Return DoEval(f.Val(PVTEnum.Pressure), _
                      f.Val(PVTEnum.Temperature), _
                      f.Val(PVTEnum.Pressure_Pseudocritical), _
                      f.Val(PVTEnum.Temperature_Pseudocritical))
    End Function

    Public Function DoEval(ByVal P As Double, ByVal T As Double, ByVal P_pcr As Double, ByVal T_pcr As Double) As Double
        ' A zero pseudocritical pressure or temperature makes the reduced values infinite or NaN.
        Dim Ppr As Double = P / P_pcr
        Dim Tpr As Double = T / T_pcr

        ' Reduced density 0.27·Ppr/(z·Tpr): Ppr 2, Tpr 1.5 and z 0.9 give 0.54/0.9/1.5 = 0.4.
        Dim f_rhoR As Func(Of Double, Double) = Function(z As Double) 0.27 * Ppr / z / Tpr

        Dim A1 As Double = 0.31506237
        Dim A2 As Double = -1.0467099
        Dim A3 As Double = -0.5783272
        Dim A4 = 0.53530771
        Dim A5 = -0.61232032
        Dim A6 = -0.10488813
        Dim A7 = 0.68157001
        Dim A8 = 0.68446549

        ' Tpr is fixed here, so each coefficient folds the temperature terms for one density
        ' power.
        Dim C1 As Double = A1 + A2 / Tpr + A3 / Tpr ^ 3
        Dim C2 As Double = A4 + A5 / Tpr
        Dim C3 As Double = A5 * A6 / Tpr
        Dim C4 As Double = A7 / Tpr ^ 3

        ' Zero where the trial z equals the equation's value at the density that z itself implies.
        Dim f_Z As Func(Of Double, Double) = Function(z As Double) z - _
                                             (1 + C1 * f_rhoR(z) + _
                                              C2 * f_rhoR(z) ^ 2 + _
                                              C3 * f_rhoR(z) ^ 5 + _
                                              C4 * (1 + A8 * f_rhoR(z) ^ 2) * _
                                              f_rhoR(z) ^ 2 * _
                                              Math.Exp(-A8 * f_rhoR(z) ^ 2))

        Return Solve(f_Z, 0.0001, 2, 0.0001, 100)
    End Function
End Class
