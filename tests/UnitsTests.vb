Imports VisualPVTCore
Imports VisualPVT

Public Class UnitsTests
    Public Sub New()
        ' Each test starts from the default unit groups, because the tests below change groups
        ' such as unitsPres_ and unitsTemp_ that stay alive between tests.
        UnitsConverter.RestoreDefaultUnits()
    End Sub

    <Fact>
    Public Sub AGroupReadsBackWholeFromItsText()
        Dim saved As New Units("Press.")
        ' Each entry is a name, a multiplier and an offset, so psig is stored with a multiplier of
        ' 6894.76 and an offset of 101325.
        saved.Add("Pa", 1, 0)
        saved.Add("MPa", 1000000, 0)
        saved.Add("psig", 6894.76, 101325)
        Dim back As New Units("other")
        back.Add("bar", 100000, 0)
        ' FromString replaces the whole group, its name included, so the "bar" entry added to back
        ' is gone afterwards.
        back.FromString(saved.ToString)
        ' The text form is the group name followed by one "name~multiplier~offset" entry per unit,
        ' each ending in "|".
        Assert.Equal("Press.|Pa~1~0|MPa~1000000~0|psig~6894.76~101325|", back.ToString)
        ' Text without a separator changes nothing.
        back.FromString("Pa~1~0")
        Assert.Equal(saved.ToString, back.ToString)
    End Sub

    <Fact>
    Public Sub TheConverterConvertsBetweenTwoUnitsBothWays()
        Using dialogs As New Dialogs
            Dim book As New UnitsBook(New Controller)
            book.Show()
            ' Pressure: 1 MPa is 10 bar and 1,000,000 Pa.
            book.cboFrom_.SelectedItem = "MPa"
            book.cboTo_.SelectedItem = "bar"
            ' Typing into txtFrom_ fills txtTo_ at once: 1 MPa is 1,000,000 Pa, which divided by
            ' 100,000 gives 10 bar.
            book.txtFrom_.Text = "1"
            Assert.Equal(10.0, CDbl(book.txtTo_.Text), 9)
            book.cboTo_.SelectedItem = "Pa"
            Assert.Equal(1000000.0, CDbl(book.txtTo_.Text), 6)
            ' Viscosity: 1 cP is 0.001 Pa*s.
            book.cboProp_.SelectedIndex = 7
            book.cboFrom_.SelectedItem = "cP"
            book.cboTo_.SelectedItem = "Pa*s"
            book.txtFrom_.Text = "1"
            Assert.Equal(0.001, CDbl(book.txtTo_.Text), 12)
            ' Temperature, with an offset.
            book.cboProp_.SelectedIndex = 1
            book.cboFrom_.SelectedItem = "°C"
            book.cboTo_.SelectedItem = "°F"
            book.txtFrom_.Text = "100"
            Assert.Equal(212.0, CDbl(book.txtTo_.Text), 9)
            ' Typing into txtTo_ converts the other way into txtFrom_: (32 - 32) * 5/9 gives 0 °C.
            book.txtTo_.Text = "32"
            Assert.Equal(0.0, CDbl(book.txtFrom_.Text), 9)
            ' Switching a unit converts the number shown.
            book.cboFrom_.SelectedItem = "K"
            ' txtFrom_ keeps the same temperature in the new unit: 0 °C plus 273.15 gives 273.15
            ' K.
            Assert.Equal(273.15, CDbl(book.txtFrom_.Text), 9)
        End Using
    End Sub

    ''' <summary>The controller of a gas tab with the four Z-factor correlations ticked.</summary>
    Private Shared Function GasTab() As CorrelationGui
        Dim gui = OpenTab(PvtHelpers.GasFluid)
        ' With these correlations ticked, MPa counts as in use, and the rename and delete test
        ' relies on that.
        TickRoot(gui, "Z_Factor")
        Return gui
    End Function

    <Fact>
    Public Sub TheEditorAddsAndSavesAUnitThatComesBackAtTheNextStart()
        Using dialogs As New Dialogs
            Dim app = GasTab().app_
            ' Group index 0 edits the pressure group, because the checks below read unitsPres_,
            ' and index 1 edits temperature.
            Dim editor As New UnitsEditor(app, 0)
            editor.Show()
            editor.btnAdd_.PerformClick()
            Dim added = CStr(editor.listUnits_.SelectedItem)
            Assert.Equal("#23174" & "1", added)
            editor.txtName_.Text = "psi"
            editor.txtMult_.Text = "6894.76"
            ' The caption carries a leading asterisk while the edit is unsaved and loses it after
            ' Save.
            Assert.Equal("*#22760", editor.Text)
            editor.btnSave_.PerformClick()
            Assert.Equal("#22760", editor.Text)
            editor.Close()
            ' No message box appeared while adding, saving or closing.
            Assert.Empty(dialogs.Texts)
        End Using
        UnitsConverter.RestoreDefaultUnits()
        ' Restoring the defaults drops psi from memory, so finding it again later can only come
        ' from what Save stored.
        Assert.Null(unitsPres_.Find("psi"))
        ' Creating a Controller loads the saved units, which brings psi back and gives the
        ' pressure group seven units.
        Dim nextStart As New Controller
        Assert.Equal(6894.76, unitsPres_.Find("psi").ValMult)
        Assert.Equal(7, unitsPres_.Count)
    End Sub

    <Fact>
    Public Sub AUnitATickedCorrelationUsesCannotBeRenamedOrDeleted()
        Using dialogs As New Dialogs
            Dim editor As New UnitsEditor(GasTab().app_, 0)
            editor.Show()
            editor.listUnits_.SelectedItem = "MPa"
            editor.txtName_.Text = "MPa2"
            ' The rename is refused and the name box goes back to the unit's current name.
            Assert.Equal("MPa", editor.txtName_.Text)
            editor.btnDelete_.PerformClick()
            Assert.NotNull(unitsPres_.Find("MPa"))
            ' One refusal message comes from the rename and one from the delete.
            Assert.Equal(2, dialogs.Texts.Count)
            Assert.All(dialogs.Texts, Sub(t) Assert.StartsWith("You cannot change units until correlation", t))
            ' A unit that nothing uses can go.
            editor.listUnits_.SelectedItem = "atm"
            editor.btnDelete_.PerformClick()
            Assert.Null(unitsPres_.Find("atm"))
            ' Closing with unsaved changes asks; No restores the default units.
            dialogs.Answer = DialogResult.No
            editor.Close()
            Assert.NotNull(unitsPres_.Find("atm"))
            ' Deleting a group's base unit leaves the others converting as before.
            Dim temperatures As New UnitsEditor(New Controller, 1)
            temperatures.Show()
            temperatures.listUnits_.SelectedItem = "K"
            temperatures.btnDelete_.PerformClick()
            ' With K deleted, °C becomes the base unit, and 100 °C still converts to 212 °F.
            Assert.Equal("°C", unitsTemp_.UnitBase.Name)
            Assert.Equal(212.0, unitsTemp_.Convert("°C", "°F", 100), 9)
            temperatures.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheLanguageChosenInTheMenuIsUsedAtTheNextStart()
        Dim app As New Controller
        ' The stored configuration is cleared before and after the test, so a saved language can't
        ' leak into other tests.
        app.ClearConfig()
        Try
            Using dialogs As New Dialogs, main As New Main
                main.Show()
                main.btnRus_.PerformClick()
                ' The button for the language already in use is disabled.
                Assert.False(main.btnRus_.Enabled)
            End Using
            Assert.Equal(CStr(Language.Russian), app.GetConfig(Config.Language))
            Dim start As New Global.My.MyApplication
            ' The startup handler is private, so it is called by reflection with an empty command
            ' line, and it then applies the saved language.
            CallPrivate(start, "MyApplication_Startup", start, New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({})))
            Assert.Equal(0, UnitsConverter.lng_)
            Assert.Equal("Давление", unitsPres_.Name)
            ' Loc returns its first argument here, "Name", under the language set at startup.
            Assert.Equal("Name", UnitsConverter.Loc("Name", "Nombre"))
        Finally
            UnitsConverter.lng_ = Language.English
            app.ClearConfig()
        End Try
    End Sub
End Class
