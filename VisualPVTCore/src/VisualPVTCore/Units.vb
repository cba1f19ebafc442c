' Keeps a named, ordered group of units for one quantity, each a Unit with a multiplier and an
' offset. The first unit is the base, and Convert goes through it. Add and FromString fill the
' list, rejecting or merging entries by trimmed name. ToString and FromString round-trip the group
' as pipe-separated text, and CopyTo fills another group with clones.
Imports System
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections
Imports System.Collections.Generic
Imports VisualPVTCore

Namespace VisualPVTCore
	<Serializable()> _
	<LicenseProvider(GetType(VisualPVTBaseProvider))> _
	Public Class Units
		'''<summary>
		''' units string separator
		'''</summary>
		Const sSeparator_ As String = "|"

		''' <param name="name">units group name</param>
		Public Sub New(Optional ByVal name As String = "")
			Name_ = name
		End Sub

		''' <summary>
		''' Returns False and leaves the list unchanged when the trimmed name already exists, so the
		''' first definition of a name wins; the first unit added becomes the base.
		''' </summary>
		Public Function Add(ByVal name As String, ByVal mult As Double, ByVal offset As Double) As Boolean
			name = name.Trim
			Dim unitProperty As New Unit(name, mult, offset)
			If (Not Find(name) Is Nothing) Then
				Return False
			End If
			unitList_.Add(unitProperty)
			Return True
		End Function

		''' <summary>
		''' A linear, case-sensitive search; Add stores trimmed names, so trimming the query lets
		''' padded keys match.
		''' </summary>
		Public Function Find(ByVal name As String) As Unit
			name = name.Trim
			Dim unitProperty As Unit
			For Each unitProperty In unitList_
				If (unitProperty.Name = name) Then
					Return unitProperty
				End If
			Next
			Return Nothing
		End Function

		Public Sub Remove(ByVal at As Integer)
			Dim p As Unit = Me.Item(at)
			If (p IsNot UnitBase) Then
				unitList_.RemoveAt(at)
			Else
				unitList_.RemoveAt(at)
				If (UnitBase Is Nothing) Then
					Return
				End If
				' The removed base is gone, so index 0 holds the next unit; dividing every
				' multiplier by its multiplier leaves that unit with multiplier 1 and offset 0.
				Dim mult As Double = UnitBase.ValMult
				Dim offset As Double = UnitBase.ValOffset

				Dim dp As Unit
				For Each dp In unitList_
					dp.ValMult = dp.ValMult / mult
					dp.ValOffset = dp.ValOffset - offset / dp.ValMult
				Next
			End If
		End Sub

		''' <summary>
		''' unit base descriptor
		''' </summary>
		Public ReadOnly Property UnitBase() As Unit
			Get
				Dim u As Unit = Nothing
				If (unitList_.Count > 0) Then
					u = CType(unitList_(0), Unit)
				End If
				Return u
			End Get
		End Property

		Public Sub Clear()
			Name_ = ""
			unitList_.Clear()
		End Sub
		''' <summary>
		''' properties access
		''' </summary>
		Default Public ReadOnly Property Item(ByVal at As Integer) As Unit
			Get
				Return CType(unitList_(at), Unit)
			End Get
		End Property

		'''<summary>
		''' properties cauntr
		'''</summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return unitList_.Count
			End Get
		End Property

		Public Sub CopyTo(ByVal dst As Units)
			With dst
				.unitList_.Clear()
				Dim unitProperty As Unit
				For Each unitProperty In unitList_
					.unitList_.Add(unitProperty.Clone)
				Next
				.Name = Name_
			End With
		End Sub
		''' <summary>
		''' units group name
		''' </summary>
		Public Property Name() As String
			Get
				Return Name_
			End Get
			Set(ByVal Value As String)
				Name_ = Value.Trim
			End Set
		End Property

		Public Function ToString() As String
			Dim s As String = Name_ & sSeparator_
			Dim u As Unit
			For Each u In unitList_
				s = s & u.ToString & sSeparator_
			Next
			Return s
		End Function
		''' <param name="s">to restore entire units definition from string such as "Pressure|psi~1~0|bar~14.50377~0|", as ToString gives it</param>
		Public Sub FromString(ByVal s As String)
			Dim p() As String = Split(s, sSeparator_)
			If (p.Count < 2) Then
				Return
			End If
			' Every field after the group name is one unit.
			Dim uArr() As String = p.Skip(1).ToArray()
			' Text from ToString ends with a separator, so uArr has an empty last field. More than
			' one field is read as a full definition and replaces the name and the list, while a
			' single field is merged into the current list.
			If (uArr.Length > 1) Then
				Clear()
				Name_ = p(0)
			End If
			Dim item As String
			Dim u As Unit
			For Each item In uArr
				u = New Unit("", 1, 0)
				If (u.FromString(item)) Then
					' A unit whose name already exists has its data copied into the existing entry
					' instead of being added twice.
					If (Not Find(u.Name) Is Nothing) Then
						u.CopyTo(Find(u.Name))
					Else
						unitList_.Add(u)
					End If
				End If
			Next
		End Sub

		Public Function ToArray() As Object()
			Dim u As Unit
			Dim list As New ArrayList
			For Each u In unitList_
				list.Add(u.Name)
			Next
			Return list.ToArray
		End Function
		''' <summary>
		''' units convert function
		''' </summary>
		Public Function Convert(ByVal fromKey As String, ByVal toKey As String, ByVal val As Double) As Double
			fromKey = fromKey.Trim() : toKey = toKey.Trim()
			If (toKey = fromKey) Then
				Return val
			End If
			Dim ret As Double
			Dim uFrom As Unit = Find(fromKey)
			Dim uTo As Unit = Find(toKey)
			If (uFrom Is Nothing And uTo Is Nothing) Then
				Return val
			End If
			' For example, 25 °C (mult 1, offset -273.15) to K (mult 1, offset 0) gives (25 +
			' 273.15) * 1 / 1 + 0 = 298.15.
			ret = (val - uFrom.ValOffset) * uFrom.ValMult / uTo.ValMult + uTo.ValOffset
			Return ret
		End Function
		Private Name_ As String						'units group name
		Private unitList_ As ArrayList = New ArrayList	'units collection
	End Class

End Namespace
