Namespace VisualPVTCore
''' <summary>
''' Names shared by the core and the program: the configuration keys, the languages that
''' UnitsConverter.lng_ indexes, and the prefix that GetShortName strips from PVTEnum names.
''' </summary>
Public Module Strings
    Public Const EnumPrefix As String = "pvt"

    Public Enum Language
        Russian = 0
        English = 1
    End Enum

    Public NotInheritable Class Config
        Public Const LastTabViewIndex As String = "LastTabViewIndex"
        Public Const Language As String = "Language"
    End Class
End Module
End Namespace
