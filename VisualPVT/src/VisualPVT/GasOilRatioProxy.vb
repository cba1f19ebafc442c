' Adapts an rs correlation to take pressure as an added input, delegating name, fluid and ranges
' to it. Each evaluation runs it twice: first with bubble point lowered to a smaller tabulated
' pressure, then with the original value, whose result is stored under pb.
Option Explicit On
Option Strict On
Imports VisualPVTCore

Namespace VisualPVT
Public Class GasOilRatioProxy
    Inherits Correlation
    Dim rsC As Correlation
    Public Sub New(ByVal RsCorr As Correlation)
        MyBase.New(0, "", "")
        propID_ = PVTEnum.rs
        rsC = RsCorr
        fname_ = RsCorr.FileName
        inputs_.AddRange(RsCorr.GetAllNeeded)
        MyBase.Input(PVTEnum.pressure, 0, 0, "")
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return rsC.Name
        End Get
    End Property

    Public Overrides ReadOnly Property InputFluid() As Fluids
        Get
            Return rsC.InputFluid
        End Get
    End Property

    Public Overrides Sub SetRanges(ByRef f As Fluids)
        rsC.SetRanges(f)
        ' Pressure gets the same allowed range as the bubble point.
        f.Item(PVTEnum.pressure).Inf = f.Item(PVTEnum.bubblePoint).Inf
        f.Item(PVTEnum.pressure).Sup = f.Item(PVTEnum.bubblePoint).Sup
    End Sub

    Protected Overrides Function DoEvaluate(ByRef f As Fluids) As Double
        Dim v As Value
        With f.Item(PVTEnum.pressure)
            ' Cloned so the bubble point can be restored; e.g. pressure 1500 under bubble point
            ' 2000 gives rs at 1500.
            v = f.Item(PVTEnum.bubblePoint).Clone
            If .IsTabulated And .Magnitude < v.Magnitude Then
                .CopyTo(f.Item(PVTEnum.bubblePoint))
            End If
        End With
        Dim result = rsC.Eval(f)
        v.CopyTo(f.Item(PVTEnum.bubblePoint))
        f.Val(PVTEnum.pb) = rsC.Eval(f)
        Return result
    End Function


End Class
End Namespace
