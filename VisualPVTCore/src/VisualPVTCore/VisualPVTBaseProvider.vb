Imports System.ComponentModel

Namespace VisualPVTCore
''' <summary>
''' Licence provider named by the core's classes. It grants no licence to anyone.
''' </summary>
Public Class VisualPVTBaseProvider
    Inherits LicenseProvider

    Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
        Return Nothing
    End Function
End Class
End Namespace
