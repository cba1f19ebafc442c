' Pipe correlation that passes its id, name and output unit straight to Correlation.
Namespace VisualPVTCore
Public Class PipeCorrelation
    Inherits Correlation
    Public Sub New(ByVal id As PVTEnum, ByVal name As String, Optional ByVal unit$ = "")
        MyBase.New(id, name, unit)
    End Sub

End Class
End Namespace
