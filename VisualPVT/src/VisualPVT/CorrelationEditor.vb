' A Windows Forms editor that lets a user create, open, compile and save a correlation source file
' (.corr) for one fluid kind. The grid lists every PVTEnum value except pvtPoint. The user picks a
' root property, checks input rows with ranges, units and parameter names, and writes only the
' Eval function in codeEdit_. BuildSource wraps that text in a generated class whose constructor
' declares the inputs and whose DoEvaluate passes f.Val arguments to Eval. ParseSource reads such
' a file back into checkedProps, varNames and sourceCode. checkedProps and varNames are parallel
' lists whose order is Eval's argument order, and isLocked keeps handlers from reacting to values
' the code itself sets.
Imports System.Text
Imports System.Text.RegularExpressions
Imports VisualPVTCore
Imports VisualPVTCore.UnitsConverter
Imports FastColoredTextBoxNS
Imports PvtHelpers.PvtHelper
Imports GeneralHelpers.GeneralUtilities
Namespace VisualPVT
Public Class CorrelationEditor

    ''' <summary>
    ''' Supplies the source folder for the open and save dialogs and the output folder used when
    ''' SaveSource compiles.
    ''' </summary>
    Private pvtController As Controller

#Region "Fields"
    ''' <summary>
    ''' Empty after ResetSource; SetChanged then leaves the file off the title, and LoadCorrelation
    ''' and SaveSource treat a path with no existing file as a new correlation.
    ''' </summary>
    Private sourceFile As String 'full-qualified source file name

    ''' <summary>
    ''' Built with the fluid kind and LogError, so its messages land in codeLog_; ParseSource and
    ''' BuildSource both set its BeforeEvalLine before a compile.
    ''' </summary>
    Private compiler As CorrelationCompiler

    ''' <summary>
    ''' Both lists get the same PVTEnum values in enum order; an index in rootItems is an index in
    ''' cboRoot_, and pvtItems order is the grid's row order.
    ''' </summary>
    Private rootItems As ArrayList
    Private pvtItems As ArrayList

    ''' <summary>
    ''' Holds each property's display name, range (Inf, Sup) and units; ReadGrid writes the grid's
    ''' ranges into it and BuildSource reads them back into Input calls.
    ''' </summary>
    Private fluidData As Fluids
    ''' <summary>
    ''' The fluid string from the constructor, used in the title, to pick the controller's folders
    ''' and to form the base class name "VisualPVTCore." + CapitalizeFirst(corrKind) +
    ''' "Correlation".
    ''' </summary>
    Private corrKind As String

    Private rootProp As PVTEnum
    Private corrName As String

    ''' <summary>
    ''' Enum names as strings, not PVTEnum values, so lookups use item.ToString; varNames(i) is the
    ''' Eval parameter name for checkedProps(i), and both lists must always be changed together.
    ''' </summary>
    Private checkedProps As ArrayList
    Private varNames As ArrayList

    ''' <summary>
    ''' Set by ParseSource and put into codeEdit_ by ShowSource; ResetSource empties it.
    ''' </summary>
    Private sourceCode As String

    ''' <summary>
    ''' Drives the "* " title mark, the save button and the exit prompt; SetChanged is the only
    ''' place that assigns it.
    ''' </summary>
    Private isChanged As Boolean
    Private isLocked As Boolean 'lock to avoid recursive cycles
    ''' <summary>
    ''' Set once a save is followed by a successful compile and never cleared, so IsSaved reports
    ''' whether any save in this session produced a correlation.
    ''' </summary>
    Private saved As Boolean
#End Region

    ''' <summary>
    ''' An editor for the correlations of fluid, opened on file, or on a new correlation when file
    ''' does not exist. Every property of the fluid may be the root or an input.
    ''' </summary>
    Public Sub New(ByVal controller As Controller, ByVal fluid As String, ByVal file As String)
        ' The designer's text for the name box already raises its change handler.
        checkedProps = New ArrayList
        varNames = New ArrayList
        InitializeComponent()
        pvtController = controller
        corrKind = fluid
        sourceFile = file
        fluidData = New Fluids
        FluidLocalization.LocalizeFluidNames(fluidData)
        rootItems = New ArrayList
        pvtItems = New ArrayList
        ' Single-line If: both Add calls fall under the condition, so pvtPoint is left out of both
        ' lists.
        For Each id As PVTEnum In [Enum].GetValues(GetType(PVTEnum))
            If id <> PVTEnum.pvtPoint Then rootItems.Add(id) : pvtItems.Add(id)
        Next
        ' Styles and compiler must exist before LoadEditor, because loading a file can compile it
        ' and report errors through LogError.
        errorStyle = New TextStyle(Brushes.Red, Nothing, FontStyle.Regular)
        warningStyle = New TextStyle(Brushes.DarkOrange, Nothing, FontStyle.Regular)
        successStyle = New TextStyle(Brushes.Green, Nothing, FontStyle.Regular)
        compiler = New CorrelationCompiler(fluid, AddressOf LogError)
        LoadEditor()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole form from sourceFile: one grid row per pvtItems entry, one root combo
    ''' entry per rootItems entry, then the file's data, if any, into grid and editor.
    ''' </summary>
    Private Sub LoadEditor()
        ' Called with no argument, so the flag is cleared and the title and save button reset
        ' before loading.
        SetChanged()

        codeInput_.Rows.Clear()
        codeInput_.Rows.Add(pvtItems.Count)
        cboRoot_.Items.Clear()
        For Each item In rootItems
            ' Same order as rootItems, so SelectedIndex maps back through rootItems.Item.
            cboRoot_.ComboBox.Items.Add(fluidData.Name(item))
        Next

        codeLog_.Clear()

        LoadCorrelation(sourceFile)

        FillGrid()
        ' Must come after LoadCorrelation: selecting the root there runs
        ' cboRoot__SelectedIndexChanged, which puts a BuildTemplate text into codeEdit_, and this
        ' call replaces it with the parsed sourceCode.
        ShowSource()
    End Sub
    Private Sub SetChanged(Optional ByVal changed As Boolean = False)
        isChanged = changed

        If String.IsNullOrEmpty(sourceFile) Then
            Text = Loc("Correlation Editor", "") + LocalizeUnit(corrKind)
        Else
            Text = Loc("Correlation Editor", "") _
                    + LocalizeUnit(corrKind) + ": " _
                    + sourceFile
        End If
        If changed Then Text = "* " + Text

        ' Saving is offered only when at least one input is checked and something changed; with
        ' changed False the button is always disabled.
        btnSave_.Enabled = checkedProps.Count > 0 And changed
    End Sub
    ''' <summary>
    ''' Clears the file name and parsed state; rootProp, corrName and the grid are left as they are
    ''' until LoadEditor rebuilds the controls.
    ''' </summary>
    Private Sub ResetSource()
        sourceFile = ""

        checkedProps.Clear()
        varNames.Clear()

        sourceCode = ""
    End Sub
    ''' <summary>
    ''' Resets every row to read-only, tags it with its PVTEnum and names it; only rows whose enum
    ''' name is in checkedProps are re-enabled, so the grid mirrors checkedProps.
    ''' </summary>
    Private Sub FillGrid()
        With codeInput_
            Dim i As Integer = 0
            For Each item As PVTEnum In pvtItems
                Dim row = .Rows(i)
                MarkRowReadOnly(row)

                row.Tag = item

                CellName(row.Index).Value = fluidData.Name(item)

                If checkedProps.Contains(item.ToString) Then
                    EnableRow(row)
                End If

                i += 1
            Next
            ' Keeps the row count equal to pvtItems.Count so row indexes and Tags stay matched to
            ' the property list.
            .AllowUserToAddRows = False
        End With
    End Sub
    ''' <summary>
    ''' Turns a row into an active input: checked, range copied from fluidData, units combo bound to
    ''' the property's units with its current unit selected.
    ''' </summary>
    Private Sub EnableRow(ByVal row As DataGridViewRow)
        HighlightRow(row)
        With row
            Dim key = CType(row.Tag, PVTEnum)
            CellOn(row.Index).Value = True

            CellFrom(row.Index).Value = fluidData.Item(key).Inf
            CellTo(row.Index).Value = fluidData.Item(key).Sup

            ' Column 5 is the variable name cell (CellVar). An existing name is kept; otherwise
            ' the parsed name at the same checkedProps index is used, falling back to
            ' GetShortName(key) for a property not in checkedProps.
            With .Cells(5)
                If String.IsNullOrEmpty(.Value) Then
                    Dim index = checkedProps.IndexOf(key.ToString)
                    If index >= 0 Then
                        .Value = varNames(index)
                    Else
                        .Value = GetShortName(key)
                    End If
                End If
            End With

            Dim V = fluidData.Item(key)
            BindComboCell(CellUnits(row.Index), V.Units.ToArray, V.UnitCurr)
        End With
    End Sub
    ''' <summary>
    ''' Loads sourceCode as VB text with the caret at the start; clearing IsChanged and the undo
    ''' history keeps the loaded text from being undone or counted as an edit.
    ''' </summary>
    Private Sub ShowSource()
        With codeEdit_
            .Language = Language.VB
            .Text = sourceCode
            .Selection.Start = Place.Empty
            .DoCaretVisible()
            .IsChanged = False
            .ClearUndo()
        End With
    End Sub
    ''' <summary>
    ''' Returns the compiled correlation, or Nothing when the file is missing, ParseSource throws,
    ''' the compile fails or the root is not in rootItems.
    ''' </summary>
    Private Function LoadCorrelation(ByVal fileName As String) As Correlation
        ' A missing file, an empty sourceFile included, starts a new correlation; the name box
        ' gets the placeholder under isLocked so editCorrName__TextChanged does not mark the form
        ' changed.
        If Not System.IO.File.Exists(fileName) Then
            isLocked = True
            editCorrName_.Text = Loc("New correlation code created (ready to edit).", "")
            isLocked = False
            Return Nothing
        End If

        Try
            ' ParseSource fills checkedProps, varNames and sourceCode, and the line count it
            ' returns is set on the compiler before CompileFromFile runs.
            compiler.BeforeEvalLine = ParseSource(fileName)
        Catch ex As Exception
            ShowError(ex.Message)
            Return Nothing
        End Try

        ' Passes an empty folder argument, where SaveSource passes CorrDllDir(corrKind).
        Dim corr As Correlation = compiler.CompileFromFile(fileName, "")
        If corr IsNot Nothing Then
            corr.SetRanges(fluidData)
            rootProp = corr.PropID
            corrName = corr.Name

            ' A root of pvtPoint, or any value not in rootItems, can't be shown in cboRoot_ and is
            ' reported as an error.
            Dim index = rootItems.IndexOf(rootProp)
            If index < 0 Then
                ShowError(Loc("Not found root item (index).", "") + rootProp.ToString)
                Return Nothing
            End If

            ' Both control updates run under isLocked so their change handlers treat them as
            ' loads, not user edits; the root selection still refreshes units, grid and editor.
            isLocked = True
            cboRoot_.ComboBox.SelectedIndex = index
            isLocked = False
            isLocked = True
            editCorrName_.Text = corrName
            isLocked = False
        End If
        Return corr
    End Function
    ''' <summary>
    ''' Reads the whole file, collects the property of every "f.Val(VisualPVTCore.PVTEnum.&lt;name&gt;)"
    ''' argument line that DoEvaluate passes to Eval, in file order, into checkedProps, then builds
    ''' a pattern that expects one "name As Double" parameter line per collected property right
    ''' after "Public Overloads Function Eval(". Returns how many lines come before the Eval header.
    ''' If no header is found, it clears the editor state and throws.
    ''' </summary>
    Private Function ParseSource(ByVal fileName As String) As Integer
        Dim pattern As String

        sourceCode = System.IO.File.ReadAllText(fileName)

        ' identifier matches a VB-style name; varLine captures one parameter name in group 1 and
        ' takes the rest of that line after "As Double", such as "dens As Double, _".
        Const identifier = "[_a-zA-Z]\w*"
        Const varLine = "\s*(" + identifier + ")\s+As\s+Double[^\r\n]*"

        ' Wraps x in a non-capturing group after space; x may be the StringBuilder, which
        ' String.Format turns into its text.
        Dim regexVars = Function(space As Object, x As Object) String.Format("(?:{0}\s*{1})", space, x)

        Dim m As Match
        ' Finds each DoEvaluate argument line; group 1 is the enum name, and the trailing group
        ' consumes the rest of that line.
        m = Regex.Match(sourceCode, "f\.Val\(VisualPVTCore\.PVTEnum\.(" + identifier + ")\)" + regexVars("\s*", "[^\r\n]*"))

        Dim sfHeader = New StringBuilder

        checkedProps.Clear()

        ' With three matches sfHeader becomes varLine + "\r?\n" + varLine + "\r?\n" + varLine,
        ' since NextMatch is checked before a separator is added.
        Do While m.Success
            checkedProps.Add(m.Groups(1).Value)

            If m.NextMatch.Success Then
                sfHeader.Append(String.Format("{0}\r?\n", varLine))
            Else
                sfHeader.Append(varLine)
            End If
            m = m.NextMatch
        Loop

        ' For two properties the pattern becomes, read as one line, "Public Overloads Function
        ' Eval\((?:\r?\n\s*\s*(id)\s+As\s+Double[^\r\n]*\r?\n\s*(id)\s+As\s+Double[^\r\n]*)\s*". That
        ' gives one capture group per property, so varNames(i) lines up with checkedProps(i).
        pattern = "Public Overloads Function Eval\(" + regexVars("\r?\n", sfHeader) + "\s*"

        m = Regex.Match(sourceCode, pattern)

        ' Without the header, ResetSource clears the partly filled checkedProps and sourceFile, so
        ' a failed parse leaves no half state; LoadCorrelation catches the exception and shows it.
        If Not m.Success Then
            ResetSource()
            Throw New Exception(String.Format(Loc("Not found ""{0}"" in correlation code ({1}).", ""), LocalizeUnit(corrKind), fileName))
        End If

        varNames.Clear()

        ' Group 0 is the whole match, so groups 1 to Count - 1 are the parameter names in header
        ' order.
        For i As Integer = 1 To m.Groups.Count - 1
            varNames.Add(m.Groups(i).Value)
        Next

        ' Counts line feeds before the match, which gives the number of lines that precede
        ' "Public Overloads Function Eval(" in LF and CRLF text alike.
        Dim lines As Integer = CountChar(Mid(sourceCode, 1, m.Index), ControlChars.Lf)
        ' From here sourceCode is the matched text passed through FormatBlock with an empty
        ' indent; WriteSource passes vbTab when saving.
        sourceCode = FormatBlock(m.Value, "")
        Return lines
    End Function
    ''' <summary>
    ''' ConfirmExit returning True means the user cancelled; otherwise clearing sourceFile makes
    ''' LoadEditor start a new correlation.
    ''' </summary>
    Private Sub btnNew__Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew_.Click
        If ConfirmExit() Then Return
        ResetSource()
        LoadEditor()
    End Sub

    ''' <summary>
    ''' Sets sourceFile only when the dialog is accepted; LoadEditor then parses and compiles the
    ''' chosen file.
    ''' </summary>
    Private Sub btnOpen__Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen_.Click
        If ConfirmExit() Then Return

        With New OpenFileDialog

            .Filter = "Correlation Source|*.corr"
            .InitialDirectory = pvtController.CorrSrcDir(corrKind)
            .RestoreDirectory = True

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                sourceFile = .FileName
                LoadEditor()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Compiles the full generated class from the editor text in memory, without writing the file
    ''' or changing the saved state; ReadGrid(True) also demands a correlation name.
    ''' </summary>
    Private Sub btnCompile__Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompile_.Click
        Try
            If Not ReadGrid(True) Then Return

            Dim corr As Correlation = compiler.CompileFromSource(BuildSource(codeEdit_.Text), "")
            If corr IsNot Nothing Then
                LogSuccess(String.Format(Loc("Successfull compiled """"""{0}"""" with new source!", ""), corr.Name))
            End If
        Catch ex As Exception
            ShowCritical(ex.Message)
        End Try
    End Sub
    Private Sub btnSave__Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave_.Click
        SaveSource()
    End Sub
    ''' <summary>
    ''' Writes the file, then compiles it into the controller's DLL folder. A rejected grid or a
    ''' cancelled dialog returns early and leaves isChanged as it was, which ConfirmExit relies on.
    ''' </summary>
    Private Sub SaveSource()
        If Not ReadGrid(True) Then Return

        If System.IO.File.Exists(sourceFile) Then
            WriteSource()
        Else
            Dim dialog As New SaveFileDialog
            With dialog

                .Filter = "Correlation Source|*.corr"
                .InitialDirectory = pvtController.CorrSrcDir(corrKind)
                .RestoreDirectory = True

                .FileName = GetDefaultFileName()

            End With
            If Not dialog.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub
            sourceFile = dialog.FileName.Trim
            WriteSource()
        End If

        Dim corr As Correlation = compiler.CompileFromFile(sourceFile, pvtController.CorrDllDir(corrKind))
        If corr IsNot Nothing Then
            ShowInfo(String.Format(Loc("Successfull saved and compiled """"""{0}"""""" code file.", ""), corr.Name))
            saved = True
        End If

        ' Reached whenever the file was written, so the changed mark is cleared even when the
        ' compile returned Nothing.
        SetChanged()
    End Sub
    Private Sub WriteSource()
        System.IO.File.WriteAllText(sourceFile, BuildSource(FormatBlock(codeEdit_.Text, vbTab)))
    End Sub
    ''' <summary>
    ''' The root's short name and the capitalized correlation name joined by "."; used as the save
    ''' dialog's default and in the generated header comment.
    ''' </summary>
    Private Function GetDefaultFileName()
        Return CapitalizeFirst(GetShortName(rootProp) + "." & CapitalizeWords(corrName))
    End Function
    Public Function IsSaved() As Boolean
        Return saved
    End Function
    ''' <summary>
    ''' Rebuilds checkedProps and varNames from the checked rows in pvtItems order and writes their
    ''' ranges into fluidData. Returns False, with a warning or log error, when no root is set, the
    ''' name is empty while checkName is True, or no input is checked.
    ''' </summary>
    Private Function ReadGrid(ByVal checkName As Boolean)
        If cboRoot_.SelectedIndex < 0 Then
            ShowWarning(Loc("You must set the root correlation item (20,7351) to generate code.", ""))
            Return False
        End If

        rootProp = rootItems.Item(cboRoot_.ComboBox.SelectedIndex)
        corrName = editCorrName_.Text.Trim

        If checkName And String.IsNullOrEmpty(corrName) Then
            ShowWarning(Loc("You must enter """"""Sample Correlation"""""" name with no spaces, special characters nor digit as first character (20,7351).", ""))
            editCorrName_.Clear()
            editCorrName_.Focus()
            Return False
        End If

        ' Clone makes a shallow copy, needed because checkedProps is cleared next.
        Dim oldNames As ArrayList = checkedProps.Clone
        checkedProps.Clear()
        varNames.Clear()

        For Each item As PVTEnum In pvtItems
            Dim row As DataGridViewRow = Nothing

            For Each row In codeInput_.Rows
                If row.Tag = item Then
                    Exit For
                End If
            Next

            ' Unchecked rows are skipped, so their From and To cells are not written back to
            ' fluidData.
            If CellOn(row.Index).Value Then
                checkedProps.Add(row.Tag.ToString)
                varNames.Add(CellVar(row.Index).Value)
                With fluidData.Item(row.Tag)
                    .Inf = CellFrom(row.Index).Value
                    .Sup = CellTo(row.Index).Value
                End With
            End If
        Next

        ' Moves previously checked properties back to the front, in the order Intersect returns
        ' them, with new ones after. If Intersect gives [C, A] and the grid gives [A, B, C], i = 0
        ' swaps C from index 2 to give [C, B, A], and i = 1 swaps A from index 2 to give [C, A,
        ' B]. varNames gets the same swaps, so pairs stay aligned.
        oldNames = Intersect(oldNames, checkedProps)
        For i As Integer = 0 To oldNames.Count - 1
            Dim index = checkedProps.IndexOf(oldNames(i))
            Swap(checkedProps(i), checkedProps(index))
            Swap(varNames(i), varNames(index))
        Next

        codeLog_.Clear()

        ' Both callers that build source check this result first, so BuildSource never sees an
        ' empty checkedProps.
        If checkedProps.Count = 0 Then
            LogError(Loc("At least one PVT is needed by correlation (20,7714), remember to SELECT the initial check box with correspondent checked rows) or CANCEL it (20,7812).", ""))
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Produces the full class text around body: a header comment, class CorrLine inheriting the
    ''' fluid kind's correlation type, a constructor that passes root, name and root unit to
    ''' MyBase.New and declares each checked input, and a DoEvaluate that calls Eval with f.Val
    ''' arguments.
    ''' </summary>
    Private Function BuildSource(ByVal body As String) As String
        Const corrClass = "Correlation"

        Const header = "' Defining """ + corrClass + """ object (20,7850)."

        Dim corrType As String = "VisualPVTCore." & CapitalizeFirst(corrKind) & corrClass

        Dim sf As New System.Text.StringBuilder
        sf.AppendLine(header + GetDefaultFileName())
        sf.AppendLine()
        sf.AppendLine("Public Class CorrLine : Inherits " + corrType)
        sf.AppendLine()
        sf.AppendLine("#Region ""Define how the PVTs will be asked (20,7862).""")
        sf.AppendLine(String.Format("Public Sub New()" + vbLf + "MyBase.New(VisualPVTCore.PVTEnum.{0}, ""{1}"", ""{2}"")", rootProp, corrName, fluidData.Item(rootProp).UnitCurr))
        sf.AppendLine()

        ' Input calls follow pvtItems order, while the Eval arguments below follow checkedProps
        ' order, which ReadGrid may have reordered.
        For Each item As PVTEnum In pvtItems
            If checkedProps.Contains(item.ToString) Then
                Dim V = fluidData.Item(item)
                ' Properties with no units get an Input call without the unit string.
                If V.Units.Count > 0 Then
                    sf.AppendLine(String.Format("Input(VisualPVTCore.PVTEnum.{0}, {1}, {2}, ""{3}"")", item, V.Inf, V.Sup, V.UnitCurr))
                Else
                    sf.AppendLine(String.Format("Input(VisualPVTCore.PVTEnum.{0}, {1}, {2})", item, V.Inf, V.Sup))
                End If
            End If
        Next
        sf.AppendLine("End Sub" + vbLf + "#End Region")
        sf.AppendLine()

        sf.AppendLine("#Region ""Set input array of variables attend (20,7913).""")
        sf.AppendLine()
        ' The open "Eval(" is closed by the last f.Val line below; these argument lines are what
        ' ParseSource later searches for.
        sf.AppendLine("Protected Overrides Function DoEvaluate(ByRef f As VisualPVTCore.Fluids) As Double" + vbLf + "Return Eval(")

        For Each item As String In checkedProps
            ' Property names are unique enum names, so only the last one closes the call.
            If item = checkedProps(checkedProps.Count - 1) Then
                sf.AppendLine(String.Format(vbTab + "f.Val(VisualPVTCore.PVTEnum.{0}))", item))
            Else
                sf.AppendLine(String.Format(vbTab + "f.Val(VisualPVTCore.PVTEnum.{0}),", item))
            End If
        Next

        sf.AppendLine("End Function" + vbLf + "#End Region")
        sf.AppendLine("#Region ""Set source code line position on Editor.""")
        sf.AppendLine()

        ' Computed before body is appended, so it counts only the generated text ahead of the
        ' user's code; ParseSource sets the same field when reading a file.
        compiler.BeforeEvalLine = sf.ToString.Split(Environment.NewLine).Length - 1

        sf.AppendLine(body)

        sf.AppendLine()
        sf.AppendLine("#End Region" + vbLf + "End Class ' Return new object.")

        Return sf.ToString
    End Function
    ''' <summary>
    ''' Builds a starter Eval with one "name As Double" line per varNames entry, each on its own
    ''' line after "Eval(", the layout ParseSource's pattern expects. The body declares a variable
    ''' named after the root's short name, set to 0, and returns it.
    ''' </summary>
    Private Function BuildTemplate()
        Dim sf As New System.Text.StringBuilder

        sf.AppendLine("Public Overloads Function Eval(")
        For Each item As String In varNames
            ' The last parameter is found by comparing names, so it ends with ") As Double" while
            ' the others end with a line continuation.
            If item = varNames(varNames.Count - 1) Then
                sf.Append(String.Format(vbTab + "{0} As Double) As Double", item))
            Else
                sf.AppendLine(String.Format(vbTab + "{0} As Double, _", item))
            End If
        Next

        sf.AppendLine()
        sf.AppendLine()
        sf.AppendLine(String.Format("Dim {0} As Double = 0.0#", GetShortName(rootProp)))
        sf.AppendLine()
        sf.AppendLine(Loc("' End Region (20,8159).", ""))
        sf.AppendLine()
        sf.AppendLine(String.Format("Return {0}", GetShortName(rootProp)))
        sf.AppendLine()
        sf.AppendLine("End Function")

        Return sf.ToString
    End Function
    ''' <summary>
    ''' Ignores a cleared selection. Binds the unit combo, drops the root from the inputs, refreshes
    ''' the grid and replaces codeEdit_ with a fresh template, discarding any Eval text typed so
    ''' far.
    ''' </summary>
    Private Sub cboRoot__SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRoot_.SelectedIndexChanged
        If cboRoot_.SelectedIndex < 0 Then Return

        ' Only a user selection marks the form changed; LoadCorrelation selects under isLocked.
        If Not isLocked Then SetChanged(True) 'user action

        '--- set unit ---
        rootProp = rootItems.Item(cboRoot_.ComboBox.SelectedIndex)
        ' A dimensionless root has no unit to choose, so the combo is disabled.
        cboUnit_.Enabled = Not fluidData.Item(rootProp).IsDimless

        Dim V = fluidData.Item(rootProp)
        ' Binding under isLocked keeps cboUnit__SelectedIndexChanged from converting the root
        ' during the rebind.
        isLocked = True
        BindComboBox(cboUnit_.ComboBox, V.Units.ToArray, V.UnitCurr)
        isLocked = False

        '--- remove checked correlation item if the same root property ---
        Dim index = checkedProps.IndexOf(rootProp.ToString)
        ' The root can't also be an input; removing at the same index from both lists keeps them
        ' aligned.
        If index >= 0 Then
            checkedProps.RemoveAt(index)
            varNames.RemoveAt(index)
        End If

        '--- refresh correlation UI (clear and refill) ---
        FillGrid()

        cboRoot_.Focus()

        If checkedProps.Count > 0 Then
            codeEdit_.Text = BuildTemplate()
        Else
            codeEdit_.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Converts the root property to the chosen unit, only when it differs from the current one.
    ''' </summary>
    Private Sub cboUnit__SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnit_.SelectedIndexChanged
        If isLocked Then Return

        With fluidData.Item(rootProp)
            If .UnitCurr <> cboUnit_.ComboBox.SelectedValue Then
                .ConvertTo(cboUnit_.ComboBox.SelectedValue)
                SetChanged(True)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits the checkbox and unit combo at once, instead of when the cell is left, so their new
    ''' values reach the click and unit handlers; clearing CurrentCell after a checkbox ends its
    ''' edit.
    ''' </summary>
    Public Sub codeInput__CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles codeInput_.CurrentCellDirtyStateChanged
        With codeInput_
            Dim i = .CurrentCell.RowIndex
            If .CurrentCell Is CellOn(i) Or .CurrentCell Is CellUnits(i) Then
                .CommitEdit(DataGridViewDataErrorContexts.Commit)
                If .CurrentCell Is CellOn(i) Then .CurrentCell = Nothing
            End If
        End With
    End Sub
    Private Sub codeInput__CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles codeInput_.CellContentClick
        ' Column 1 is CellOn; EndEdit commits the check before ToggleRow reads it.
        If e.RowIndex >= 0 And e.ColumnIndex = 1 Then
            codeInput_.EndEdit()
            ToggleRow(e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' A double click on the check column also goes through ToggleRow.
    ''' </summary>
    Private Sub codeInput__CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles codeInput_.CellContentDoubleClick
        If e.RowIndex >= 0 And e.ColumnIndex = 1 Then
            ToggleRow(e.RowIndex)
        End If
    End Sub
    ''' <summary>
    ''' A row can't be checked before a root is chosen, and the root row can't be an input; in both
    ''' cases the row is unchecked with a warning.
    ''' </summary>
    Private Sub ToggleRow(ByVal rowIndex As Integer)
        If cboRoot_.SelectedIndex < 0 Then
            ShowWarning(Loc("You must set the root correlation item (20,7351) to generate code.", ""))
            CellOn(rowIndex).Value = False
            Return
        End If

        Dim row = codeInput_.Rows(rowIndex)
        With row
            If .Tag = rootProp Then
                ShowWarning(Loc("Root correlation item skipped (20,8253).", ""))
                CellOn(rowIndex).Value = False
                Return
            End If

            If CellOn(rowIndex).Value Then
                EnableRow(row)
            Else
                MarkRowReadOnly(row)
            End If
        End With

        ' ReadGrid(False) skips the name check; its result is not used, and when no row is left
        ' checked the editor is emptied below.
        ReadGrid(False)

        If checkedProps.Count > 0 Then
            codeEdit_.Text = BuildTemplate()
        Else
            codeEdit_.Text = ""
        End If

        SetChanged(True)
    End Sub
    ''' <summary>
    ''' Hovering a checked row's cell starts editing it, except the name column and combo cells that
    ''' display nothing; a pending dirty edit is left alone.
    ''' </summary>
    Private Sub codeInput__CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles codeInput_.CellMouseEnter
        If codeInput_.IsCurrentCellDirty = True Then Return

        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            Dim cell As DataGridViewCell
            With codeInput_

                cell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
                If Not cell Is CellName(e.RowIndex) And CellOn(e.RowIndex).Value And Not IsComboDisplayNothing(cell) Then
                    .CurrentCell = cell

                    .BeginEdit(True)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls, so handlers are attached here for each edit and
    ''' detached in codeInput__CellEndEdit; column 4 is units, 2 and 3 the range, 5 the variable
    ''' name.
    ''' </summary>
    Private Sub codeInput__EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles codeInput_.EditingControlShowing
        Dim column = codeInput_.CurrentCell.ColumnIndex

        If TypeOf e.Control Is ComboBox Then
            editCombo = _
                CType(e.Control, ComboBox)
            If column = 4 Then
                AddHandler editCombo.SelectedIndexChanged, AddressOf Me.OnUnitChanged
            End If

        ElseIf TypeOf e.Control Is TextBox Then
            editText = _
                CType(e.Control, TextBox)
            If column = 2 Or column = 3 Then
                AddHandler editText.KeyPress, AddressOf Me.IgnoreNotNumeric
            ElseIf column = 5 Then
                AddHandler editText.TextChanged, AddressOf Me.OnVarName
            End If
        End If
    End Sub
    ''' <summary>
    ''' The control of the edit in progress, kept so CellEndEdit can detach the handlers added to
    ''' it.
    ''' </summary>
    Private editCombo As ComboBox
    Private editText As TextBox

    ''' <summary>
    ''' Detaching every handler, whichever was added, keeps a reused control from running them twice
    ''' in the next edit.
    ''' </summary>
    Private Sub codeInput__CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles codeInput_.CellEndEdit
        If editCombo IsNot Nothing Then
            RemoveHandler editCombo.SelectedIndexChanged, AddressOf Me.OnUnitChanged
            editCombo = Nothing
        End If

        If editText IsNot Nothing Then
            RemoveHandler editText.KeyPress, AddressOf Me.IgnoreNotNumeric
            RemoveHandler editText.TextChanged, AddressOf Me.OnVarName
            editText = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Every key press marks the form changed, whatever RestrictNumericKeyPress does with the key.
    ''' </summary>
    Public Sub IgnoreNotNumeric(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        RestrictNumericKeyPress(sender, e)
        SetChanged(True)
    End Sub
    ''' <summary>
    ''' Code-set text under isLocked is ignored. When the typed name capitalizes to empty, the
    ''' placeholder is restored with the caret at its end; any user edit marks the form changed.
    ''' </summary>
    Private Sub editCorrName__TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles editCorrName_.TextChanged
        If Not isLocked Then
            With editCorrName_
                If String.IsNullOrEmpty(CapitalizeWords(.Text)) Then
                    isLocked = True
                    .Text = Loc("New correlation code created (ready to edit).", "")
                    .SelectionStart = .Text.Length
                    isLocked = False
                End If
            End With

            SetChanged(True)
        End If
    End Sub
    ''' <summary>
    ''' Normalizes the typed name with CapitalizeWords. An empty name, or one already held by a
    ''' different property, becomes the row's short name; the row's own current name leaves the flag
    ''' cleared; any other name counts as new.
    ''' </summary>
    Public Sub OnVarName(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLocked Then Return
        Dim wasChanged As Boolean = isChanged

        Dim varPVT As String = CapitalizeWords(CStr(sender.Text))
        Dim prop As PVTEnum = codeInput_.CurrentRow.Tag
        Dim propStr = GetShortName(prop)

        If String.IsNullOrEmpty(varPVT) Then
            varPVT = propStr
            SetChanged(True)
            sender.SelectionStart = varPVT.Length
        Else
            Dim index As Integer = varNames.IndexOf(varPVT)
            If index >= 0 Then
                If prop.ToString <> checkedProps(index) Then
                    varPVT = propStr
                    SetChanged(True)
                Else
                    SetChanged()
                End If
            Else
                SetChanged(True)
            End If
        End If

        ' Writing back raises TextChanged again, which isLocked turns into an early return.
        isLocked = True
        sender.Text = varPVT
        isLocked = False

        ' A real change commits the cell, rebuilds the parallel lists and replaces the editor with
        ' a fresh template.
        If isChanged Then
            codeInput_.NotifyCurrentCellDirty(True)
            codeInput_.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ReadGrid(False)
            codeEdit_.Text = BuildTemplate()
        End If
        ' Re-entering the row's own name leaves earlier changes marked.
        If wasChanged Then SetChanged(True)
    End Sub
    ''' <summary>
    ''' Commits so CellUnits holds the newly chosen unit before the conversion reads it.
    ''' </summary>
    Private Sub OnUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        codeInput_.NotifyCurrentCellDirty(True)
        codeInput_.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ConvertRowUnits(codeInput_.CurrentCell.RowIndex)
    End Sub
    ''' <summary>
    ''' Converts the row's range from the property's current unit to the unit now in the combo,
    ''' rounding to ten places, then switches the property itself. The cells must be converted
    ''' first, while UnitCurr still names the old unit.
    ''' </summary>
    Private Sub ConvertRowUnits(ByVal rowIndex As Integer)
        With codeInput_
            Dim row = .Rows(rowIndex)

            Dim cells = MakeArray(CellFrom(rowIndex), CellTo(rowIndex))

            With fluidData.Item(row.Tag)
                For Each cell As DataGridViewCell In cells
                    cell.Value = RoundToTenPlaces( _
                        .Units.Convert(.UnitCurr, CellUnits(rowIndex).Value, cell.Value))
                Next
                .ConvertTo(CellUnits(rowIndex).Value)
            End With

            SetChanged(True)
        End With
    End Sub
    ''' <summary>
    ''' Any key, navigation included, marks the form changed.
    ''' </summary>
    Private Sub codeEdit__KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles codeEdit_.KeyDown
        SetChanged(True)
    End Sub
    ''' <summary>
    ''' ConfirmExit returning True cancels closing.
    ''' </summary>
    Private Sub CorrelationEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If ConfirmExit() Then e.Cancel = True
    End Sub
    Private Sub CorrelationEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Close still goes through FormClosing, and so through ConfirmExit.
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Function ConfirmExit() As Boolean
        ' Returns True to cancel closing. Yes saves and then lets the form close, unless the save
        ' was left unwritten; No closes without saving.
        If isChanged And checkedProps.Count > 0 Then
            ' Asks only when there are unsaved changes and at least one input; with no inputs
            ' there is nothing to save.
            Dim answer As MsgBoxResult = ShowLocalizedMessage("Do you want to save compiled code?", "Exit Confirm")
            Select Case answer
                Case MsgBoxResult.Yes
                    SaveSource()
                    Return isChanged
                Case MsgBoxResult.Cancel
                    Return True
            End Select
        End If
        Return False
    End Function
    ''' <summary>
    ''' Column map used throughout: 0 name, 1 check, 2 from, 3 to, 4 units, 5 variable name;
    ''' EnableRow and the editing handlers use the same numbers directly.
    ''' </summary>
    Private Function CellName(ByVal rowIndex As Integer) As DataGridViewCell
        Return codeInput_.Rows(rowIndex).Cells(0)
    End Function
    Private Function CellOn(ByVal rowIndex As Integer) As DataGridViewCheckBoxCell
        Return codeInput_.Rows(rowIndex).Cells(1)
    End Function
    Private Function CellFrom(ByVal rowIndex As Integer) As DataGridViewCell
        Return codeInput_.Rows(rowIndex).Cells(2)
    End Function
    Private Function CellTo(ByVal rowIndex As Integer) As DataGridViewCell
        Return codeInput_.Rows(rowIndex).Cells(3)
    End Function
    Private Function CellUnits(ByVal rowIndex As Integer) As DataGridViewComboBoxCell
        Return codeInput_.Rows(rowIndex).Cells(4)
    End Function
    Private Function CellVar(ByVal rowIndex As Integer) As DataGridViewCell
        Return codeInput_.Rows(rowIndex).Cells(5)
    End Function

#Region "Log Colors"
    ''' <summary>
    ''' Created in the constructor before the compiler, which can log during loading.
    ''' </summary>
    Dim errorStyle As TextStyle
    Dim warningStyle As TextStyle
    Dim successStyle As TextStyle
#End Region

    Private Sub LogError(ByVal message As String)
        LogText(message, errorStyle)
    End Sub
    Private Sub LogWarning(ByVal message As String)
        LogText(message, warningStyle)
    End Sub
    Private Sub LogSuccess(ByVal message As String)
        LogText(message, successStyle)
    End Sub
    ''' <summary>
    ''' Inserts a line break in the message's style before every message but the first, so each
    ''' message starts on its own line.
    ''' </summary>
    Private Sub LogText(ByVal message As String, ByVal style As TextStyle)
        If codeLog_.Text <> "" Then
            codeLog_.InsertText(vbCrLf, style, True)
        End If
        codeLog_.InsertText(message, style, False)
    End Sub
End Class
End Namespace
