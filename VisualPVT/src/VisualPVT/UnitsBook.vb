' Converts a number between two units of one chosen property. The property combo lists the
' controller's unit sets, and picking one rebinds both unit combos and clears both boxes. Typing
' in either box writes the converted value into the other, while the shared doingInternal flag
' stops that write from converting back. Changing a unit combo re-expresses its own box's number
' from the remembered previous unit into the new one.
Imports GeneralHelpers

Namespace VisualPVT
Public Class UnitsBook
    Private mainController As Controller
    Private uSelected As VisualPVTCore.Units
    ''' <summary>
    ''' The previously chosen unit, so a unit switch converts from the old unit to the new one.
    ''' </summary>
    Private preFromUnit As String
    ''' <summary>
    ''' Holds the previously chosen unit for the To box, just as preFromUnit does for the From box.
    ''' </summary>
    Private preToUnit As String
    ''' <summary>
    ''' True while code itself writes a text box, so the TextChanged handlers skip converting and
    ''' edits don't bounce between the boxes.
    ''' </summary>
    Private doingInternal As Boolean

    Public Sub New(ByVal controller As Controller)
        InitializeComponent()
        mainController = controller
        For Each u As VisualPVTCore.Units In controller.UnitsAll
            cboProp_.Items.Add(u.Name)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which loads uSelected before the user can
        ' type.
        cboProp_.SelectedIndex = 0
    End Sub

    Private Sub cboProp__SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProp_.SelectedIndexChanged
        ' The combo index matches the UnitsAll index because the items were added in the same
        ' order.
        uSelected = mainController.UnitsAll(cboProp_.SelectedIndex)
        OnSelected()
    End Sub

    Private Sub OnSelected()
        GeneralUtilities.BindComboBox(cboFrom_, uSelected.ToArray, Nothing)
        ' The unit the combo now shows becomes the baseline for the next unit switch.
        preFromUnit = cboFrom_.Text
        GeneralUtilities.BindComboBox(cboTo_, uSelected.ToArray, Nothing)
        preToUnit = cboTo_.Text

        doingInternal = True
        txtFrom_.Text = ""
        txtTo_.Text = ""
        doingInternal = False
    End Sub

    Private Sub txtFrom__KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrom_.KeyPress
        GeneralUtilities.RestrictNumericKeyPress(sender, e)
    End Sub

    Private Sub txtFrom__TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom_.TextChanged
        If doingInternal = False Then
            doingInternal = True
            ' For example, typing in From converts that value out of the From unit into the To
            ' unit.
            txtTo_.Text = uSelected.Convert(cboFrom_.Text, cboTo_.Text, GeneralUtilities.ParseNumber(txtFrom_.Text))
            doingInternal = False
        End If

    End Sub

    Private Sub txtTo__KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTo_.KeyPress
        GeneralUtilities.RestrictNumericKeyPress(sender, e)
    End Sub

    Private Sub txtTo__TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo_.TextChanged
        If doingInternal = False Then
            doingInternal = True
            txtFrom_.Text = uSelected.Convert(cboTo_.Text, cboFrom_.Text, GeneralUtilities.ParseNumber(txtTo_.Text))
            doingInternal = False
        End If
    End Sub

    Private Sub cboFrom__SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFrom_.SelectedIndexChanged
        ' Only a numeric value is converted; the To box already shows the same quantity, so its
        ' update is suppressed and stays unchanged.
        If IsNumeric(txtFrom_.Text) Then
            doingInternal = True
            txtFrom_.Text = uSelected.Convert(preFromUnit, cboFrom_.Text, CDbl(txtFrom_.Text))
            doingInternal = False
        End If
        ' The baseline is updated even when nothing was converted, so a later conversion starts
        ' from the unit now shown.
        preFromUnit = cboFrom_.Text
    End Sub

    Private Sub cboTo__SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTo_.SelectedIndexChanged
        If IsNumeric(txtTo_.Text) Then
            doingInternal = True
            txtTo_.Text = uSelected.Convert(preToUnit, cboTo_.Text, CDbl(txtTo_.Text))
            doingInternal = False
        End If
        preToUnit = cboTo_.Text
    End Sub

    Private Sub btnEditor__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditor_.Click
        Dim uni As UnitsEditor = New UnitsEditor(mainController, cboProp_.SelectedIndex)
        uni.ShowDialog()
        ' Rebinds and clears after the dialog closes.
        OnSelected()
    End Sub

    Private Sub UnitsBook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
