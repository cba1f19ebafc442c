' Correlations read their inputs from a Fluids set, which is a table holding one Value per PVTEnum
' quantity, and they write one output quantity back into it. Each Correlation keeps a private
' Fluids, workFluid_, whose Values carry the units and Inf/Sup bounds that its formula expects.
' Derived classes record these by calling Input once for each input. Eval copies the caller's
' input magnitudes into workFluid_, converted to those units, runs the overridable DoEvaluate on
' workFluid_, and then converts the result into the caller's output unit. SetRanges works the
' other way, pushing the correlation's units and bounds onto a caller's fluid.
Namespace VisualPVTCore
Public Class Fluids
    Private values() As Value

    ''' <summary>
    ''' One Value per PVTEnum member, named after it and sharing the unit group of its quantity.
    ''' </summary>
    Public Sub New()
        ' Each enum value is used as an array index, so the members must run from 0 without gaps
        ' for every value to land in its own slot.
        Dim ids As Array = [Enum].GetValues(GetType(PVTEnum))
        ReDim values(ids.Length - 1)
        For Each id As PVTEnum In ids
            values(id) = New Value(UnitsOf(id))
            values(id).Name = id.ToString
        Next
    End Sub

    ''' <summary>
    ''' Picks one of the unit groups kept on UnitsConverter by the kind of quantity, so pressures,
    ''' temperatures, densities and the rest each share a group.
    ''' </summary>
    Private Shared Function UnitsOf(ByVal id As PVTEnum) As Units
        Select Case id
            Case PVTEnum.Pressure, PVTEnum.PE4_VapourPressure, PVTEnum.Pb, PVTEnum.bubblePoint, PVTEnum.Pressure_Pseudocritical
                Return UnitsConverter.unitsPres_
            Case PVTEnum.Temperature, PVTEnum.Temperature_Pseudocritical
                Return UnitsConverter.unitsTemp_
            Case PVTEnum.PE4_densityUnderSaturated, PVTEnum.PE4_densitySaturated
                Return UnitsConverter.unitsDens_
            Case PVTEnum.PE4_viscosityUnderSaturated, PVTEnum.PE4_viscositySaturated, PVTEnum.ViscosityBy1_s_Ttes, PVTEnum.ViscosityBy2_s_Ttes, PVTEnum.ViscosityBy3s_Ttes
                Return UnitsConverter.unitsVisc_
            Case PVTEnum.Rs, PVTEnum.Rso
                Return UnitsConverter.unitsRs_
            Case PVTEnum.BO, PVTEnum.BOB, PVTEnum.Bg, PVTEnum.BgCalc
                Return UnitsConverter.unitsFVF_
            Case PVTEnum.Inside_Diameter, PVTEnum.Roughness
                Return UnitsConverter.unitsLen_
        End Select
        ' Quantities not listed in any Case fall through to here and get Nothing as their unit
        ' group.
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces each slot of f with this set's Value.Clone result; f needs as many slots, which any
    ''' Fluids built by the constructor has.
    ''' </summary>
    Public Sub CopyTo(ByRef f As Fluids)
        For i As Integer = LBound(values) To UBound(values)
            f.values(i) = values(i).Clone
        Next
    End Sub

    Public Function Clone() As Fluids
        Dim f As New Fluids
        Me.CopyTo(f)
        Return f
    End Function

    Public Function Item(ByVal id) As Value
        Return values(id)
    End Function

    Default Public Property Name(ByVal id) As String
        Get
            Return Item(id).Name
        End Get
        Set(ByVal value As String)
            Item(id).Name = value
        End Set
    End Property

    Public Property Val(ByVal id) As Double

        Get
            Return Item(id).Magnitude
        End Get
        Set(ByVal value As Double)
            Item(id).Magnitude = value
        End Set
    End Property

End Class

''' <summary>
''' This class represents correlation mechanism in Visual Meta Modeller.
''' It contains ID, name, Evaluator, InputsOutput Collections and so on.  
''' </summary>
Public Class Correlation
    Protected propID_ As PVTEnum
    Protected name_ As String
    Protected inputs_ As New ArrayList
    Private workFluid_ As New Fluids
    Protected fname_ As String

    Public Sub New(Optional ByVal id As PVTEnum = PVTEnum.pvtPoint, Optional ByVal name As String = "", _
                   Optional ByVal unit$ = "")
        ' The output quantity's working Value is switched to unit here, so DoEvaluate's result is
        ' taken to be in that unit.
        propID_ = id : name_ = name
        workFluid_.Item(id).ConvertTo(unit)
    End Sub

    Public Property FileName$()
        Get
            Return fname_
        End Get
        Set(ByVal value$)
            fname_ = value
        End Set
    End Property

    ''' <summary>
    ''' Registers id as an input and sets its working unit and bounds; omitted bounds arrive as 0,
    ''' because Nothing is the Double default.
    ''' </summary>
    Protected Sub Input(ByVal id As PVTEnum, Optional ByVal inf As Double = Nothing, _
                        Optional ByVal sup As Double = Nothing, Optional ByVal unit$ = "")
        inputs_.Add(id)
        Dim v As Value = workFluid_.Item(id) : v.ConvertTo(unit) : v.Inf = inf : v.Sup = sup
    End Sub

    Protected Sub Input(ByVal id As PVTEnum, ByVal unit$, Optional ByVal inf As Double = Nothing, _
                        Optional ByVal sup As Double = Nothing)
        Me.Input(id, inf, sup, unit)
    End Sub

    Public Overridable ReadOnly Property InputFluid() As Fluids
        Get
            Return workFluid_
        End Get
    End Property

    ''' <summary>
    ''' Returns True if correlation use unitName in evaluation. Returns False otherwise.
    ''' </summary>
    ''' <param name="unitName">String</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function DependsOn(ByVal unitName As String) As Boolean
        ' Trimming lets padded names match; with a psia input, DependsOn(" psia ") is True. When
        ' no input matches, the loop ends and the function returns the default False.
        unitName = unitName.Trim
        For Each id As PVTEnum In inputs_
            If (workFluid_.Item(id).UnitCurr = unitName) Then Return True
        Next
    End Function

    ''' <summary>
    ''' Name of the correlation.
    ''' </summary>
    Public Overridable ReadOnly Property Name() As String
        Get
            Return name_
        End Get
    End Property

    ''' <summary>
    ''' Dependent variable.
    ''' </summary>
    Public Overridable ReadOnly Property PropID() As PVTEnum
        Get
            Return propID_
        End Get
    End Property

    ''' <summary>
    ''' Is id needed to evaluate this correlation.
    ''' </summary>
    ''' <param name="id">Id of the unit.</param>
    Public Overridable Function IsNeed(ByVal id As PVTEnum) As Boolean
        ' Only registered inputs count, so PropID is not reported as needed unless it was also
        ' added through Input.
        Dim res As New ArrayList : res.AddRange(GetAllNeeded)
        Return res.Contains(id)
    End Function

    ''' <summary>
    ''' Get all dependent variables for this correlation.
    ''' </summary>
    ''' <returns>List of dependent variables.</returns>
    Public Overridable Function GetAllNeeded() As Object()
        If inputs_ IsNot Nothing Then Return inputs_.ToArray
    End Function

    ''' <summary>
    ''' Set input ranges and units from the fluid.
    ''' </summary>
    ''' <param name="fluid">Fluid.</param>
    Public Overridable Sub SetRanges(ByRef fluid As Fluids)
        If fluid Is Nothing Then Exit Sub

        For Each id As PVTEnum In inputs_
            With fluid.Item(id)
                ' Each input in the caller's fluid takes the correlation's working unit together
                ' with its Inf and Sup bounds.
                .ConvertTo(workFluid_.Item(id).UnitCurr) : .Inf = workFluid_.Item(id).Inf : .Sup = workFluid_.Item(id).Sup
            End With
        Next
        fluid.Item(PropID).ConvertTo(workFluid_.Item(PropID).UnitCurr)
    End Sub

    ''' <summary>
    ''' Evaluates dependent variable from fluid f
    ''' </summary>
    Public Overridable Function Eval(ByRef f As Fluids) As Double

        ' Every call overwrites the input magnitudes in workFluid_, so DoEvaluate always sees
        ' values in the units set through Input, whatever units the caller used.
        For Each id As PVTEnum In inputs_
            Dim inp As Value = f.Item(id)
            With workFluid_.Item(id)
                .Magnitude = .Units.Convert(inp.UnitCurr, .UnitCurr, inp.Magnitude)
                .IsTabulated = inp.IsTabulated
            End With
        Next

        ' res stays in the correlation's own output unit; only the copy written into f is
        ' converted, so the returned number and f's stored value differ when the caller uses
        ' another unit.
        Dim res As Double = DoEvaluate(workFluid_)
        With f.Item(propID_)
            .Magnitude = .Units.Convert(workFluid_.Item(propID_).UnitCurr, .UnitCurr, res)
        End With

        Return res
    End Function

    ''' <summary>
    ''' Is defined in DerivedClasses
    ''' </summary>
    Protected Overridable Function DoEvaluate(ByRef f As Fluids) As Double
    End Function
End Class

''' <summary>
''' Orders Correlation objects by Name with String.Compare; an argument that is not a Correlation
''' makes CType throw InvalidCastException.
''' </summary>
Public Class CorrSorter
    Implements IComparer

    ''' <summary>
    ''' Compares two objects by their names.
    ''' </summary>
    ''' <param name="a">Correlation</param>
    ''' <param name="b">Correlation</param>
    Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer _
      Implements IComparer.Compare
        Dim c1 As Correlation = CType(a, Correlation)
        Dim c2 As Correlation = CType(b, Correlation)
        Return String.Compare(c1.Name, c2.Name)
    End Function

End Class

End Namespace
