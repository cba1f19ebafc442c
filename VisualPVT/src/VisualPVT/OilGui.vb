' Declares an empty OilGui class with no members or behaviour.
Namespace VisualPVT
    Public Class OilGui
    End Class
End Namespace
