' Declares an empty GasGui class with no members or behavior.
Namespace VisualPVT
Public Class GasGui

End Class
End Namespace
