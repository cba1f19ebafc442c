Namespace Localization
''' <summary>
''' The program keeps some of its texts hidden behind numeric indices. None of those texts ship with
''' this build, so a lookup gives a placeholder made from its index, such as "#22344".
''' </summary>
Public NotInheritable Class StringLookup
    Public Shared Function GetString(ByVal index As Integer) As String
        Return "#" & index
    End Function
End Class
End Namespace
