' Edits the unit groups held by the controller. A combo picks one group, a list shows its units,
' and text boxes edit the selected unit's name, multiplier and offset in place. Every edit writes
' straight into the shared Unit objects and marks the form modified. Saving writes each group's
' string form back to the controller's config. Renames and deletes are refused while a correlation
' depends on the unit, and closing with unsaved changes asks whether to save, restore defaults or
' stay open.
Imports VisualPVTCore
Imports Localization
Imports GeneralHelpers
Imports PvtHelpers

Namespace VisualPVT
Public Class UnitsEditor

    ''' <summary>
    ''' Source of the unit groups, correlations and config storage; set once in the constructor.
    ''' </summary>
    Dim _Controller As Controller
    Dim _ColOld As ArrayList

    ''' <summary>
    ''' Group chosen in the combo; _CurrentUnit is one of its elements, so edits change it directly.
    ''' </summary>
    Dim _Units As Units
    Dim _CurrentUnit As Unit
    ''' <summary>
    ''' Drives the title marker, the Save button and the prompt on closing.
    ''' </summary>
    Dim _Modified As Boolean

    Public Sub New(ByVal controller As Controller, ByVal index As Integer)
        InitializeComponent()
        _Controller = controller
        For Each u As Units In controller.UnitsAll
            cboProp_.Items.Add(u.Name)
        Next
        ' Setting the index raises cboProp_SelectedIndexChanged, which loads the list before
        ' SetModified reads its selection.
        cboProp_.SelectedIndex = index
        SetModified(False)
    End Sub

    Private Sub cboProp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProp_.SelectedIndexChanged

        _Units = _Controller.UnitsAll(cboProp_.SelectedIndex)
        LoadUnitList()

    End Sub

    Private Sub LoadUnitList()
        Dim Col As ArrayList, sName As String, i As Int32

        With listUnits_
            .Items.Clear()
            ' Snapshot of names used both to fill the list and to find the previous selection.
            Col = New ArrayList(_Units.ToArray())
            For Each sName In Col
                .Items.Add(sName)
            Next

            ' After a reload such as a rename, the same unit stays selected. If its name is gone
            ' or nothing was selected, the last item is chosen.
            If Not _CurrentUnit Is Nothing Then
                i = Col.IndexOf(_CurrentUnit.Name)
                If i >= 0 Then
                    .SelectedIndex = i
                ElseIf .Items.Count > 0 Then
                    .SelectedIndex = .Items.Count - 1
                End If
            ElseIf .Items.Count > 0 Then
                .SelectedIndex = .Items.Count - 1
            End If
        End With
    End Sub

    Private Sub listUnits__SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listUnits_.SelectedIndexChanged

        Dim i As Int32

        i = listUnits_.SelectedIndex
        ' Clearing the list raises this with -1; skipping keeps the fields unchanged.
        If i < 0 Then Exit Sub

        _CurrentUnit = _Units(i)
        GroupBox1.Text = String.Format("{0} {1}", _CurrentUnit.Name, _Units.UnitBase.Name)
        txtName_.Text = _CurrentUnit.Name
        txtMult_.Text = _CurrentUnit.ValMult
        txtOffset_.Text = _CurrentUnit.ValOffset
        ' Index 0 is treated as the base unit, so its multiplier and offset stay locked.
        txtMult_.Enabled = Not i = 0
        txtOffset_.Enabled = Not i = 0

    End Sub

    Private Sub txtName__TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName_.TextChanged
        ' Loading a unit sets Text and raises this event; the comparison makes that a no-op.
        If txtName_.Text <> _CurrentUnit.Name Then
            ' Checked against the old name. On refusal the text is put back and focus leaves the
            ' box.
            If CanChangeUnit(_CurrentUnit.Name) Then
                _CurrentUnit.Name = txtName_.Text
                LoadUnitList()
                SetModified(True)
            Else
                txtName_.Text = _CurrentUnit.Name
                listUnits_.Focus()
            End If
        End If
    End Sub

    Private Function CanChangeUnit(ByVal sName As String) As Boolean
        'Verify that old unit are being used before rename/delete
        Dim corr As Correlation, s As String
        For Each corr In _Controller.GetAllCorrelations
            ' Stops at the first dependent correlation, so only that one is named.
            If corr.DependsOn(sName) Then
                s = String.Format("You cannot change units until correlation ""{0}"" has been deleted", corr.Name)
                GeneralUtilities.ShowWarning(s)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub txtMult__KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMult_.KeyPress

        GeneralUtilities.RestrictNumericKeyPress(sender, e)

    End Sub

    Private Sub txtMult__TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMult_.TextChanged
        Dim x As Double
        x = GeneralUtilities.ParseNumber(txtMult_.Text)
        ' Equal values exit early, so loading a unit into the box does not mark the form modified.
        If x = _CurrentUnit.ValMult Then Exit Sub

        _CurrentUnit.ValMult = x
        SetModified(True)
    End Sub

    Private Sub txtOffset__KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOffset_.KeyPress

        GeneralUtilities.RestrictNumericKeyPress(sender, e)

    End Sub

    Private Sub txtOffset__TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOffset_.TextChanged
        Dim x As Double
        x = GeneralUtilities.ParseNumber(txtOffset_.Text)
        If x = _CurrentUnit.ValOffset Then Exit Sub
        _CurrentUnit.ValOffset = x
        SetModified(True)
    End Sub

    Private Sub SetModified(ByVal bModified As Boolean)
        'Update file status
        _Modified = bModified
        Me.Text = IIf(_Modified, ChrW(&H2A), "") & _
                   UnitsConverter.Loc(StringLookup.GetString(22706), StringLookup.GetString(22760))

        btnSave_.Enabled = bModified
        ' Editing and deleting need a selected unit.
        Dim gbox As Boolean = listUnits_.SelectedIndex >= 0
        GroupBox1.Enabled = gbox
        btnDelete_.Enabled = gbox
    End Sub

    Private Sub btnAdd__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_.Click

        Dim i As Int32

        i = 1
        ' The numeric suffix rises until Add accepts the name. For example, if suffixes 1 and 2
        ' are taken, 3 is used. New units get multiplier 1 and offset 0.
        Do Until _Units.Add(UnitsConverter.Loc(StringLookup.GetString(23144), StringLookup.GetString(23174)) + CStr(i), 1, 0)
            i += 1
        Loop
        LoadUnitList()
        ' Selects the new unit instead of the one LoadUnitList kept.
        listUnits_.SelectedIndex = listUnits_.Items.Count - 1
        SetModified(True)

    End Sub

    Private Sub btnDelete__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete_.Click
        If CanChangeUnit(txtName_.Text) = False Then Exit Sub

        ' The list position matches the group's order because the list is filled from it.
        _Units.Remove(listUnits_.SelectedIndex)
        LoadUnitList()
        SetModified(True)

    End Sub

    Private Sub btnSave__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_.Click
        SaveData()
    End Sub

    Private Sub SaveData()
        Dim U As Units
        ' Every group is saved, since edits to other groups persist in memory.
        For Each U In _Controller.UnitsAll
            _Controller.SetConfig(U.Name, U.ToString)
        Next
        SetModified(False)
    End Sub

    Private Sub btnDefault__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault_.Click
        UnitsConverter.RestoreDefaultUnits()
        ' Saving right away clears the modified state.
        LoadUnitList()
        SaveData()
    End Sub

    Private Sub UnitsEditor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub UnitsEditor_FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing
        Dim answer As MsgBoxResult
        If _Modified = False Then Exit Sub

        answer = PvtHelper.ShowLocalizedMessage(StringLookup.GetString(8090), StringLookup.GetString(23194))
        If answer = MsgBoxResult.Yes Then
            SaveData()
        ElseIf answer = MsgBoxResult.No Then
            ' Discarding restores the default units, not the last saved ones.
            UnitsConverter.RestoreDefaultUnits()
        Else
            e.Cancel = True
        End If

    End Sub

End Class
End Namespace
