' Computes the gas Z factor implicitly from reduced pressure and temperature, handing a residual
' in z to NonlinearSolvers.Solve and returning its result. The constructor registers the four
' inputs with their units, and DoEvaluate reads them from the fluid and passes them to DoEval.
Imports System.Math
Imports VisualPVTCore
'------------------------------------------------------------------------------
'Standing & Katz (1942)  
''Ahmed-Petroleum Engg Colored book  Page#256 eq.(4-140)
Public Class ZFactorRCByStandingAndKatz1942
    Inherits GasCorrelation
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New(PVTEnum.Z_Factor, "Standing and Katz (1942)", "")

        Input(PVTEnum.Pressure, 0, 0, "MPa")
        Input(PVTEnum.Temperature, 0, 0, "K")
        Input(PVTEnum.Pressure_Pseudocritical, 0, 0, "MPa")
        Input(PVTEnum.Temperature_Pseudocritical, 0, 0, "K")

    End Sub
    ''' <summary>
    ''' Evaluate
    ''' </summary>
    ''' <param name="f"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function DoEvaluate(ByRef f As VisualPVTCore.Fluids) As Double
        ' DoEval takes pressure, pseudocritical pressure, temperature, then pseudocritical
        ' temperature, which is not the constructor's registration order.
        Return DoEval(f.Val(PVTEnum.Pressure), f.Val(PVTEnum.Pressure_Pseudocritical), f.Val(PVTEnum.Temperature), f.Val(PVTEnum.Temperature_Pseudocritical))
    End Function

    Public Function DoEval(ByVal P As Double, ByVal P_pcr As Double, ByVal T As Double, ByVal T_pcr As Double) As Double
        ' These are Double divisions, so a zero pseudocritical value gives Infinity or NaN rather
        ' than an exception.
        Dim Pr As Double = P / P_pcr
        Dim Tr As Double = T / T_pcr

        Dim a As Double = 0.3265
        Dim b As Double = 0.6134
        Dim c As Double = 0.721
        Dim d As Double = -1.07
        Dim e As Double = -0.5339
        Dim f As Double = 0.01569
        Dim g As Double = -0.05165
        Dim h As Double = 0.5475
        Dim j As Double = -0.7361
        Dim k As Double = 0.1844
        Dim m As Double = 0.1056

        ' Reduced density depends on z itself, which makes the equation implicit; Pr 2, Tr 1.5 and
        ' z 0.9 give 0.27*2/0.9/1.5 = 0.4.
        Dim rhodr As Func(Of Double, Double) = Function(z As Double) 0.27 * Pr / z / Tr

        ' The residual is zero when z equals one plus the density-series terms evaluated at
        ' rhodr(z).
        Return NonlinearSolvers.Solve(
                Function(z As Double) z - (1 + (a + (d / Tr) + (e / (Tr ^ 3)) + (f / (Tr ^ 4)) + (g / (Tr ^ 5))) * rhodr(z) + (h + (j / Tr) + (k / (Tr ^ 2))) * (rhodr(z) ^ 2) - (m * ((j / Tr) + (k / (Tr ^ 2))) * (rhodr(z) ^ 5)) + ((b * (1 + (c * (rhodr(z) ^ 2))) * ((rhodr(z) ^ 2) / (Tr ^ 3))) * Exp(-c * (rhodr(z) ^ 2)))),
                0.0001, 2, 0.0001, 100)
    End Function

End Class
