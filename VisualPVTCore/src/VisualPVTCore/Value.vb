Imports System
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports VisualPVTCore

Namespace VisualPVTCore
	'''<summary>
	'''property with units converting
	'''</summary>
	<Serializable()> _
	<LicenseProvider(GetType(VisualPVTBaseProvider))> _
	Public Class Value
		''' <summary>
		''' units and value separator
		''' </summary>
		Private Const sSeparator_ As String = "~"

		''' <summary>
		''' opens the property flagged by a certain user type
		''' </summary>
		Public Sub New(Optional ByVal units As Units = Nothing)
			' Passing Nothing keeps the fresh empty group created by the field initializer,
			' because the setter ignores Nothing.
			Me.Units = units : Me.tabled_ = False : Me.dirty_ = False
		End Sub
		''' <summary>
		''' access to the property units
		''' </summary>
		Public Property Units() As Units
			Get
				Return Units_
			End Get
			Set(ByVal Value As Units)
				' Nothing is ignored, so Units_ is never Nothing. The group is shared by
				' reference, not copied.
				If Not (Value Is Nothing) Then
					Units_ = Value
				End If
			End Set
		End Property

		''' <summary>
		''' property without units
		''' </summary>
		Public ReadOnly Property IsDimless() As Boolean
			Get
				Return (Units_.Count < 1)
			End Get
		End Property

		''' <summary>
		''' transferring the property
		''' </summary>
		Public Sub CopyTo(ByVal prop As Value)
			With prop
				' Only a target with an empty group takes this group and current unit. Otherwise
				' it keeps its own unit, and the numbers are converted into it using this group.
				If (.Units.Count = 0) Then
					Me.Units_.CopyTo(.Units_)
					.UnitCurr_ = Me.UnitCurr_
				End If
				.tabled_ = Me.tabled_
				' Name and the dirty flag are not copied.
				.val_ = Me.Units_.Convert(Me.UnitCurr, .UnitCurr, val_)
				.inf_ = Me.Units_.Convert(Me.UnitCurr, .UnitCurr, inf_)
				.sup_ = Me.Units_.Convert(Me.UnitCurr, .UnitCurr, sup_)
			End With
		End Sub
		''' <summary>
		''' property swap
		''' </summary>
		Public Sub Swap(ByRef p As Value)
			' The temporary's empty group makes it take this value's units. The swap then
			' exchanges magnitudes and bounds, and each side keeps its own unit.
			Dim v As Value = New Value(Nothing)
			Me.CopyTo(v)
			p.CopyTo(Me)
			v.CopyTo(p)
		End Sub
		'''<summary>
		''' property copy
		'''</summary>
		Public Function Clone() As Value
			' The new Value's group is empty, so the clone gets its own copy of the units.
			Dim val As Value = New Value
			Me.CopyTo(val)
			Return val
		End Function
		''' <summary>
		''' property minimum value
		''' </summary>
		Public Property Inf() As Double
			Get
				Return inf_
			End Get
			Set(ByVal Value As Double)
				inf_ = Value
			End Set
		End Property
		''' <summary>
		''' property maximum value
		''' </summary>
		Public Property Sup() As Double
			Get
				Return sup_
			End Get
			Set(ByVal Value As Double)
				sup_ = Value
			End Set
		End Property

		''' <summary>
		''' основная единица измерения
		''' </summary>
		ReadOnly Property UnitBase() As String
			Get
				If (Units_.UnitBase IsNot Nothing) Then
					Return Units_.UnitBase.Name
				End If
				Return ""
			End Get
		End Property
		''' <summary>
		''' активная(возвращаемая) единица измерения
		''' </summary>
		Public ReadOnly Property UnitCurr() As String
			Get
				' Lazily defaults to the base unit name and stores it. An empty group yields "".
				If (String.IsNullOrEmpty(UnitCurr_)) Then
					UnitCurr_ = Me.UnitBase
				End If
				Return UnitCurr_
			End Get
		End Property
		''' <summary>
		''' property units conversion
		''' </summary>
		Public Function ConvertTo(ByVal newUnit As String) As Double
			Dim ret As Double = val_
			' Any exception returns the value unchanged, in its old unit. The failure comes from
			' Trim or the first Convert, before anything is assigned.
			Try
				newUnit = newUnit.Trim()
				If (UnitCurr <> newUnit) Then
					' The value and both bounds move together, so the range stays consistent with
					' the unit.
					val_ = Units_.Convert(UnitCurr, newUnit, val_)
					inf_ = Units_.Convert(UnitCurr, newUnit, inf_)
					sup_ = Units_.Convert(UnitCurr, newUnit, sup_)
					UnitCurr_ = newUnit
				End If
				ret = val_
			Catch e As Exception
			End Try
			Return ret
		End Function
		''' <summary>
		''' property name
		''' </summary>
		Public Property Name() As String
			Get
				Return Name_
			End Get
			Set(ByVal Value As String)
				Name_ = Value
			End Set
		End Property
		''' <summary>
		''' full property name( name and unit name)
		''' </summary>
		Public ReadOnly Property FullName() As String
			Get
				Dim s As String = Name_
				If Not (String.IsNullOrEmpty(UnitCurr)) Then
					' Example: "Temp , K".
					s = s & " " & "," & " " & UnitCurr
				End If
				Return s
			End Get
		End Property

		Public Function ToString() As String
			Dim s As String
			' Output is "number~unit", using the current culture's number format, which FromString
			' reads back the same way.
			s = val_
			If (UnitCurr <> "") Then
				s = s & Value.sSeparator_ & UnitCurr
			End If
			Return s
		End Function
		''' <summary>
		''' conversion string in value
		''' </summary>
		Public Sub FromString(ByVal src As String)
			If (String.IsNullOrEmpty(src)) Then
				Return
			End If
			Dim p() As String = src.Split(Value.sSeparator_)
			If (p.Count > 1) Then
				' The bounds are converted into the saved unit first, then the magnitude is
				' replaced with the saved number.
				Me.ConvertTo(p(1))
			End If
			' Non-numeric text throws InvalidCastException here, and it is not caught.
			val_ = p(0)
			dirty_ = True
		End Sub
		''' <summary>
		''' value property
		''' </summary>
		Public Property Magnitude() As Double
			Get
				Return Me.val_
			End Get
			Set(ByVal Value As Double)
				' Only the magnitude marks the value dirty. Setting Inf or Sup does not.
				Me.val_ = Value : Me.dirty_ = True
			End Set
		End Property
		''' <summary>
		''' whether the value entry to tabular form is valid
		''' </summary>
		Public Property IsDirty() As Boolean
			Get
				Return dirty_
			End Get
			Set(ByVal Value As Boolean)
				dirty_ = Value
			End Set
		End Property
		''' <summary>
		''' whether the value is tabled
		''' </summary>
		Public Property IsTabulated() As Boolean
			Get
				Return Me.tabled_
			End Get
			Set(ByVal Value As Boolean)
				tabled_ = Value
			End Set
		End Property

		Private Name_ As String	' property name
		Private Units_ As Units = New Units()	' property units
		Private UnitCurr_ As String	' current unit
		Private val_ As Double	' value
		Private inf_ As Double	' minimum
		Private sup_ As Double	' maximum
		Private dirty_ As Boolean	' dirty bit for convertion
		Private tabled_ As Boolean	' indicates whether the property from the table
	End Class

End Namespace
