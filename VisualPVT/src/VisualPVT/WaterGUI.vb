' Declares an empty WaterGui class with no members yet.
Namespace VisualPVT
Public Class WaterGui

End Class
End Namespace
