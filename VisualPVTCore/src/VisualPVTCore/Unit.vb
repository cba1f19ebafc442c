Namespace VisualPVTCore
''' <summary>
''' The class stores abstarct units (BBL, FT, M3, e.t.c.)
''' </summary>
''' <remarks>
''' <para>
''' The example:
''' <para>
'''   [VisualPVT.Unit]
'''   <para>Bbl=~,1.15,0.01</para>
'''   <para>M3=~,6.28,0</para>
'''   <para>Ft=~,0.1142,0.001</para>
'''   <para>Ft3=~,45.48555,0.02578</para>
''' </para></para>
''' </para></remarks>
<Serializable()> _
Public Class Unit
    ''' <summary>
    ''' Name of the unit. 
    ''' <para>
    ''' ex. <BR>
    ''' for Type = LengthUnit - "m", "ft"<br>
    ''' </para> For other types = any<para/></summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Name() As String
        Get
            Return unitName_
        End Get
        Set(ByVal Value As String)
            ' The name is stored trimmed, so a lookup by unit name (Correlation.DependsOn trims
            ' its argument too) must not depend on surrounding spaces.
            unitName_ = Value.Trim
        End Set
    End Property
    Private unitName_ As String

    ''' <summary>
    ''' Mult coef for conversion the unit to the base unit:
    ''' <code>
    ''' ResultInBaseUnit=  Mult * Val  + Offset
    ''' </code>
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double</returns>
    Public Property ValMult() As Double
        Get
            ' Conversion to the base unit is Mult * Val + Offset; with Mult 145.0377 and Offset 0,
            ' a value of 2 becomes 290.0754.
            Return valMult_
        End Get
        Set(ByVal Value As Double)
            valMult_ = Value
        End Set
    End Property
    Private valMult_ As Double

    ''' <summary>
    ''' Offset coef for conversion the unit to the base unit:
    ''' <code>
    ''' ResultInBaseUnit=  Mult * Val  + Offset
    ''' </code>
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double</returns>
    Public Property ValOffset() As Double
        Get
            Return valOffset_
        End Get
        Set(ByVal Value As Double)
            valOffset_ = Value
        End Set
    End Property
    Private valOffset_ As Double


    ''' <summary>
    ''' Separates name, multiplier and offset in ToString and FromString, so a unit name must not
    ''' contain "~".
    ''' </summary>
    Private Const Delim As String = "~"

    ''' <param name="name">String</param>
    ''' <param name="mult">Multiplier (default=1)</param>
    ''' <param name="offset">Offset (default=0)</param>
    Public Sub New(Optional ByVal name As String = "", Optional ByVal mult As Double = 1, Optional ByVal offset As Double = 0)
        unitName_ = name.Trim : valMult_ = mult : valOffset_ = offset
    End Sub

    Public Sub CopyTo(ByVal unit As Unit)
        With unit
            ' Writes the fields directly and so skips the trimming in the Name setter; every field
            ' of the target is overwritten.
            .unitName_ = Me.unitName_
            .valMult_ = Me.valMult_
            .valOffset_ = Me.valOffset_
        End With
    End Sub

    Public Function Clone() As Unit
        Dim u As New Unit : Me.CopyTo(u) : Return u
    End Function

    Public Function ToString() As String
        ' Gives "name~mult~offset", for example "Bbl~1.15~0.01", which FromString reads back.
        Return unitName_ & Delim & valMult_ & Delim & valOffset_
    End Function

    Public Function FromString(ByVal strData As String) As Boolean
        Dim Vals() As String = Split(strData, Delim)
        ' Fewer than two fields gives Nothing, which is False as a Boolean. Exactly two fields give
        ' an offset of 0.
        If Vals.Length() < 2 Then Return Nothing

        Dim mult, offset As Double
        Try
            ' Text becomes Double by implicit conversion, so non-numeric text throws and is
            ' caught. Fields after the third are ignored.
            mult = Vals(1) : offset = If(Vals.Length > 2, Vals(2), "0")

        Catch exc As Exception
            Return Nothing
        End Try
        ' Fields change only after both numbers have parsed, so a failed parse leaves the unit as
        ' it was. The name is taken as it stands, without trimming.
        unitName_ = Vals(0) : valMult_ = mult : valOffset_ = offset
        Return True
    End Function
End Class

End Namespace
