' Declares an empty PipeGui class with no members or behaviour.
Namespace VisualPVT
    Public Class PipeGui
    End Class
End Namespace
