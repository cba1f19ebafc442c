''' <summary>
''' Declares an empty class with no members and no behavior.
''' </summary>
Class ILLicenseModule
End Class
