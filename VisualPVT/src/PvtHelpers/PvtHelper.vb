Imports VisualPVTCore
Imports VisualPVT

Namespace PvtHelpers
    Module PvtHelper
        Public Const BaseUrl As String = "http://www.fluid-props.example/"
        Public Const HistoryUrl As String = BaseUrl & "history"
        Public Const BuyUrl As String = BaseUrl & "buy"
        Public Const OilFluid As String = "Oil"
        Public Const GasFluid As String = "Gas"
        Public Const WaterFluid As String = "Water"
        Public Const PipeFluid As String = "Pipe"
        Public Const DefaultLimit As Integer = 100
        ''' <summary>
        ''' Gets the localized text for e and f through UnitsConverter.Loc and shows it in a
        ''' Yes/No/Cancel box. It returns the button the user chose.
        ''' </summary>
        Public Function ShowLocalizedMessage(ByVal e As Object, ByVal f As Object) As MsgBoxResult
            Return MsgBox(VisualPVTCore.UnitsConverter.Loc(e, f), _
                MsgBoxStyle.YesNoCancel)
        End Function

        ''' <summary>
        ''' When the current language is not English, four unit strings are swapped for their
        ''' counterparts. Any other input, and every input in English, comes back unchanged.
        ''' </summary>
        Public Function LocalizeUnit(ByVal e As String) As Object
            If UnitsConverter.lng_ = Language.English Then Return e
            If e = Str(204) Then
                Return Str(207)

            End If
            If e = Str(208) Then
                Return Str(211)

            End If
            If e = Str(212) Then
                Return Str(215)

            End If
            If e = Str(216) Then
                Return Str(219)

            End If
            Return e
        End Function

        Public Function GetLicenseDetails() As String
            Dim Result = "String"
            Dim pos As Integer
            ' The license properties are read once into FS. Each detail is found by key position,
            ' and its value is read at that same index.
            Dim FS = Licensing.LicenseManager.GetLicense().GetProperties()
            pos = FS.IndexOfKey(Str(222))
            If (pos > 0) Then Result &= FS.Values(pos)

            pos = FS.IndexOfKey(Str(224))
            If (pos > 0) Then Result &= Str(225) & FS.Values(pos)

            FS = Nothing
            Return Result
        End Function

        Public Function GetRemainingTrialDays() As Integer
            ' The days left are the license's expiration days minus the days already used, so 30
            ' and 12 give 18.
            Return Licensing.LicenseManager.GetLicense().ExpirationDays - Licensing.LicenseManager.GetLicense().GetUsedDays()

        End Function

        Public Function IsLicenseValid() As Boolean
            Return Licensing.LicenseManager.GetLicense().GetState() = LicenseState.Valid.Approved

        End Function

        Public Function GetMachineCode() As String
            Return KeyGenerator.Builder.Generate(False, True, False, True, True, False)

        End Function

        ''' <summary>
        ''' A name like PrefixAbcd becomes the short name abcd. The core enum prefix is removed only
        ''' when InStr finds it at position 1. Names of up to three characters are kept as they are,
        ''' and longer ones pass through LowercaseFirst.
        ''' </summary>
        Public Function GetShortName(ByVal e As PVTEnum) As String
            Dim i As Integer
            Dim f As String
            Dim g As String

            g = e.ToString
            i = InStr(g, VisualPVTCore.EnumPrefix)
            If i = 1 Then g = g.Remove(0, VisualPVTCore.EnumPrefix.Length)
            If g.Length <= 3 Then
                f = g
            Else
                f = GeneralHelpers.GeneralUtilities.LowercaseFirst(g)
            End If
            Return f
        End Function
    End Module
End Namespace
