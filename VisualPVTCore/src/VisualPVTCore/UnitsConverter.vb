Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports VisualPVTCore

Namespace VisualPVTCore
	''' <summary>
	''' Shared unit groups. Each starts empty until RestoreDefaultUnits or its own initializer fills
	''' it.
	''' </summary>
	<LicenseProvider(GetType(VisualPVTBaseProvider))> _
	Public Module UnitsConverter
		''' <summary>
		''' Index into the pair passed to Loc: 0 picks the first (Russian) text, 1 the second
		''' (English), or the other one where that is empty. Any other value makes Loc throw.
		''' </summary>
		Public lng_ As Integer = Language.English
		Public unitsPres_ As Units = New Units
		Public unitsTemp_ As Units = New Units
		Public unitsDens_ As Units = New Units
		Public unitsMolMass_ As Units = New Units
		Public unitsRs_ As Units = New Units
		Public unitsCo_ As Units = New Units
		''' <summary>
		''' 1000000/100000 = 10.
		''' </summary>
		Public Const CoMPa2bar As Double = 1000000 / 100000
		Public unitsFVF_ As Units = New Units
		Public unitsVisc_ As Units = New Units
		Public unitsTension_ As Units = New Units
		Public unitsHeatCapacity_ As Units = New Units
		Public unitsThermConduct_ As Units = New Units
		'''<summary>
		''' moles units
		'''</summary>
		Public unitsMole_ As Units = New Units
		'''<summary>
		''' percent and salinity units
		'''</summary>
		Public unitsSalinity_ As Units = New Units
		'''<summary>
		''' length units
		'''</summary>
		Public unitsLen_ As Units = New Units
		''' <summary>
		''' transformation language+units system locale string
		''' </summary>
		Public Function Loc(ByVal rus As Object, ByVal eng As Object) As String
			Dim list() As Object = New Object() {rus, eng}
			' The pair is built in argument order, so the language index maps directly onto it. A
			' text left empty, as many of the program's English ones are, gives the other.
			Dim text As String = CStr(MakeArray(list)(lng_))
			If String.IsNullOrEmpty(text) Then text = CStr(list(1 - lng_))
			Return text
		End Function

		''' <summary>
		''' convert params arguments to array
		''' </summary>
		Public Function MakeArray(Of T)(ByVal ParamArray args() As T) As T()
			' Returns the ParamArray array itself.
			Return args
		End Function
		''' <summary>
		''' a function to set the default units
		''' </summary>
		Public Sub RestoreDefaultUnits()
			' Each initializer clears its group before refilling it. Calling this discards any
			' units added at run time and re-reads lng_ for the group names.
			UnitsConverter.UnitsPres()
			UnitsConverter.UnitsTemp()
			UnitsConverter.UnitsDens()
			UnitsConverter.UnitsMolMass()
			UnitsConverter.UnitsRs()
			UnitsConverter.UnitsCo()
			UnitsConverter.UnitsFVF()
			UnitsConverter.UnitsVisc()
			UnitsConverter.UnitsTension()
			UnitsConverter.UnitsHeatCapacity()
			UnitsConverter.UnitsThermConduct()
			UnitsConverter.UnitsMole()
			UnitsConverter.UnitsSalinity()
			UnitsConverter.UnitsLen()
		End Sub
		''' <summary>
		''' pressure units initialization
		''' </summary>
		Public Sub UnitsPres()
			With unitsPres_
				.Clear()
				' The group name is fixed by lng_ at the time of this call. Changing lng_ later
				' does not rename it.
				.Name = Loc("Давление", "Press.")
				' The first unit added becomes the group's base.
				.Add("Pa", 1, 0)
				.Add("MPa", 1000000, 0)
				.Add("atm", 101325, 0)
				.Add("bar", 1000000 / CoMPa2bar, 0)
				.Add("kgf/cm^2", 98066.5, 0)
				.Add("at", 98066.5, 0)
			End With
		End Sub

		''' <summary>
		''' temperature units initialization
		''' </summary>
		Public Sub UnitsTemp()
			With unitsTemp_
				.Clear()
				.Name = Loc("Температура", "Temp.")
				' Temperature needs offsets. Convert subtracts the source offset before scaling
				' and adds the target offset after.
				.Add("K", 1, 0) ' default
				.Add("°C", 1, -273.15)
				.Add("°R", 5 / 9, 0.0) ' 5/9
				.Add("°F", 5 / 9, -459.67) ' 5/9
			End With
		End Sub
		''' <summary>
		''' density units initialization
		''' </summary>
		Public Sub UnitsDens()
			With unitsDens_
				.Clear()
				.Name = Loc("Плотность", "Density")
				.Add("kg/m^3", 1, 0)
				.Add("g/cm^3", 1000, 0)
				.Add("lb/ft^3", 16.018463, 0)
			End With
		End Sub

		''' <summary>
		''' Molar mass units initialization.
		''' </summary>
		Public Sub UnitsMolMass()
			With unitsMolMass_
				.Clear()
				.Name = Loc("Молярная масса", "MolMass")
				.Add("g/mol", 1, 0)
				.Add("kg/kmol", 1, 0)
			End With
		End Sub
		''' <summary>
		''' gas content units initialization
		''' </summary>
		Public Sub UnitsRs()
			With unitsRs_
				.Clear()
				.Name = Loc("Газосодержание", "Gas-oil ratio")
				.Add("m^3/m^3", 1, 0)
				.Add("scf/bbl", 0.0283168 / 0.158987, 0)
			End With
		End Sub
		''' <summary>
		''' compressibility units initialization
		''' </summary>
		Public Sub UnitsCo()
			With unitsCo_
				.Clear()
				.Name = Loc("Сжимаемость", "Compress.")
				.Add("1/Pa", 1, 0)
				.Add("1/MPa", 0.000001, 0)
				.Add("1/psi", 1 / 6894.757, 0)
				.Add("1/bar", CoMPa2bar / 1000000, 0)
			End With
		End Sub

		''' <summary>
		''' Formation volume factor units initialization.
		''' </summary>
		Public Sub UnitsFVF()
			With unitsFVF_
				.Clear()
				.Name = Loc("Объемный коэф.нефти", "FVF")
				.Add("m^3/m^3", 1, 0)
				.Add("bbl/bbl", 1, 0)
			End With
		End Sub
		''' <summary>
		''' viscosity values
		''' </summary>
		Public Sub UnitsVisc()
			With unitsVisc_
				.Clear()
				.Name = Loc("Вязкость", "Visc.")
				.Add("Pa*s", 1, 0)
				.Add("cP", 0.001, 0)
				.Add("mPa*s", 0.001, 0)
			End With
		End Sub

		Public Sub UnitsTension()
			With unitsTension_
				.Clear()
				.Name = Loc("Пов.натяжение", "Tension")
				.Add("dyn/cm", 1, 0)
			End With
		End Sub

		Public Sub UnitsHeatCapacity()
			With unitsHeatCapacity_
				.Clear()
				.Name = Loc("Теплоем.напл.", "HeatCapacity")
				.Add("J/(kg*K)", 1, 0)
			End With
		End Sub

		Public Sub UnitsMole()
			With unitsMole_
				.Clear()
				.Name = Loc("Соотношение молей", "Mole fraction")
				.Add("1", 1, 0)
				.Add("%", 0.01, 0)
			End With
		End Sub

		Public Sub UnitsThermConduct()
			With unitsThermConduct_
				.Clear()
				.Name = Loc("Теплопров.", "Thermal conductivity")
				.Add("W/(m*K)", 1, 0)
			End With
		End Sub


		Public Sub UnitsSalinity()
			With unitsSalinity_
				.Clear()
				.Name = Loc("Соленость", "Salinity")
				.Add("%", 1, 0)
			End With
		End Sub
		''' <summary>
		''' length units for gauge corrections
		''' </summary>
		Public Sub UnitsLen()
			With unitsLen_
				.Clear()
				.Name = Loc("Длина", "Length")
				.Add("m", 1, 0)
				.Add("km", 1000, 0)
				.Add("mm", 0.001, 0)
			End With
		End Sub
		''' <returns>API or relative density</returns>
		Public Function API(ByVal val As Double) As Double
			' Relative density in, API gravity out. Example: 1.0 gives 10, and 0.876 gives about
			' 30. Zero gives Infinity.
			Return 141.5 / val - 131.5
		End Function
	End Module
End Namespace
