' Serializable oil correlation that passes its id, name and output unit straight to Correlation.
Namespace VisualPVTCore
<Serializable()> _
Public Class OilCorrelation
    Inherits Correlation
    Public Sub New(ByVal id As PVTEnum, ByVal name As String, Optional ByVal unit$ = "")
        MyBase.New(id, name, unit)
    End Sub

End Class
End Namespace
