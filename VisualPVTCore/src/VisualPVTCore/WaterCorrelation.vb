' A water-property correlation that passes its identifier, name and optional unit unchanged to the
' Correlation constructor.
Imports System
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports VisualPVTCore

Namespace VisualPVTCore
	<LicenseProvider(GetType(VisualPVTBaseProvider))> _
	Public Class WaterCorrelation
		Inherits Correlation
		Public Sub New(ByVal id As PVTEnum, ByVal name As String, Optional ByVal unit As String = "")
			MyBase.New(id, name, unit)
		End Sub
	End Class
End Namespace
