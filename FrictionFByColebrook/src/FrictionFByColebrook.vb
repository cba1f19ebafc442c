' Computes a pipe friction factor by numerically solving the Colebrook equation, using inside
' diameter, roughness and Reynolds number read from the fluid.
Imports visualPVTCore

Public Class FrictionFByColebrook
    Inherits PipeCorrelation
    Sub New()
        MyBase.New(PVTEnum.Friction_Factor, "_Colebrook", "")
        Input(PVTEnum.Inside_Diameter, 0, 0, "mm")
        Input(PVTEnum.Roughness, 0, 0, "mm")
        Input(PVTEnum.Reynolds_Number, 0, 0, "")
    End Sub
    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        Return DoEval(f.Val(PVTEnum.Inside_Diameter), f.Val(PVTEnum.Roughness), f.Val(PVTEnum.Reynolds_Number))
    End Function
    Public Function DoEval(ByVal diam As Double, ByVal rough As Double, ByVal Re As Double) As Double
        ' Relative roughness: both inputs are registered in mm, so the units cancel.
        Dim ReN As Double = rough / diam
        ' The lambda is the Colebrook equation rearranged so that it equals zero at the wanted
        ' friction factor ff.
        Return NonlinearSolvers.Solve(Function(ff As Double) 1 / Math.Sqrt(ff) + 2 * Math.Log10(ReN / 3.7 + 2.51 / Re / Math.Sqrt(ff)), 0.00001, 2, 0.000001, 100)
    End Function
End Class
