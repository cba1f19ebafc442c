' Loads a fluid's compiled correlation libraries, lets the user pick one property's correlations
' in a tree, supply the inputs they need in a grid, sweep another property over a range, and shows
' the results as chart curves, a table and a dependency graph. ReInit fills the controller,
' RefreshGUI rebuilds the property lists, grids and tree from it and restores saved settings, and
' tree checks or grid edits lead through Plot and ScanPVT to a refreshed input list and graph. The
' evaluate button sweeps the x property and stores the results in ox_ and oy_, which SetFirstRow
' and SetResults read. Row i of the input grid always matches srcPVT_(i), and every helper that
' takes a row index depends on that.
Imports System.IO
Imports System.Text
Imports VisualPVTCore
Imports GeneralHelpers
Imports PvtHelpers
Imports FluidLocalization
Namespace VisualPVT
Public Class CorrelationGui
    ''' <summary>
    ''' Holds the loaded correlations, the root and child selections, unit lists and the
    ''' configuration store that this form reads and writes.
    ''' </summary>
    Public app_ As Controller
    ''' <summary>
    ''' Properties that have at least one correlation; root node i of the tree is built from entry
    ''' i.
    ''' </summary>
    Public dstPVT_ As New ArrayList
    ''' <summary>
    ''' Sorted, distinct properties shown as input grid rows, one row per entry in the same order.
    ''' </summary>
    Public srcPVT_ As New ArrayList
    Public fluid_ As New Fluids
    ''' <summary>
    ''' Properties the current selection needs, from app_.GetAllNeeded; SetNeededValueList refills
    ''' it and SetInputValues reads it.
    ''' </summary>
    Private needPVT_() As Object
    ''' <summary>
    ''' Property whose correlations are checked in the tree and plotted on the Y axis; 0 when
    ''' nothing is selected.
    ''' </summary>
    Private selPvt_ As PVTEnum
    ''' <summary>
    ''' Property swept along the X axis, picked in the first cell of the range grid.
    ''' </summary>
    Private fluidPVT_ As PVTEnum
    ''' <summary>
    ''' Range and unit last used by an evaluation, saved to and restored from configuration.
    ''' </summary>
    Private fluidInf_ As Double
    Private fluidSup_ As Double
    ''' <summary>
    ''' A positive value is used once by ScanPVT as the step cell and then reset to 0.
    ''' </summary>
    Private fluidStep_ As Double
    Private fluidUnit_ As String
    ''' <summary>
    ''' False only right after GetConfiguration restores settings, so the first ScanPVT keeps the
    ''' restored range and does not call SetRanges.
    ''' </summary>
    Private newFluid_ As Boolean = True
    ''' <summary>
    ''' Properties offered as X axis choices; their order matches the items of the range grid's
    ''' first combo cell.
    ''' </summary>
    Private pvtIndexes_() As Object
    Private random_ As New Random
    ''' <summary>
    ''' Number of intervals used to derive a default step, for example a range of 0 to 50 gives a
    ''' step of 5.
    ''' </summary>
    Private Const POINTS_ As Integer = 10
    ''' <summary>
    ''' X values of the last sweep, one per evaluated point.
    ''' </summary>
    Private ox_() As Double = {}
    ''' <summary>
    ''' Y values per correlation, indexed from 1 to match app_.Item; entry 0 stays unused.
    ''' </summary>
    Private oy_()() As Double = {}
    ''' <summary>
    ''' Path of the dll being compiled, so Logger can tag each message with its file name.
    ''' </summary>
    Private dllFile_ As String
    Private fluidName_ As String
    ''' <summary>
    ''' HTML list items built during ReInit and shown in one warning at the end.
    ''' </summary>
    Private warningMsg_ As String
    ''' <summary>
    ''' Editing controls that currently carry handlers added in EditingControlShowing, kept so
    ''' CellEndEdit can detach them.
    ''' </summary>
    Private cboTable_ As ComboBox
    Private txtTable_ As TextBox

    Public Sub New()
        InitializeComponent()
        app_ = New Controller
    End Sub

    ''' <summary>
    ''' Localizes the headers, replaces the controller's correlations with those compiled from each
    ''' dll in the fluid's correlation directory, then rebuilds the GUI; msgOn False suppresses the
    ''' collected warning.
    ''' </summary>
    Public Sub ReInit(ByVal fluidName As String, Optional ByVal msgOn As Boolean = True)
        FluidNameLocalizer.LocalizeFluidNames(fluid_)

        ' GridTab
        With Me.tabGrid_
            .Columns(0).HeaderText = UnitsConverter.Loc("Name", "Nombre")
            .Columns(1).HeaderText = UnitsConverter.Loc("From", "Desde")
            .Columns(2).HeaderText = UnitsConverter.Loc("To", "Hasta")
            .Columns(3).HeaderText = UnitsConverter.Loc("Step", "Paso")
            .Columns(4).HeaderText = UnitsConverter.Loc("Units", "Unidades")
        End With

        ' GridInput
        With Me.inputGrid_
            .Columns(0).HeaderText = UnitsConverter.Loc("Name", "Nombre")
            .Columns(1).HeaderText = UnitsConverter.Loc("Correlation", "Correlación")
            .Columns(2).HeaderText = UnitsConverter.Loc("Value", "Valor")
            .Columns(3).HeaderText = UnitsConverter.Loc("Units", "Unidades")
        End With

        Me.btnEval_.Text = UnitsConverter.Loc("Evaluate", "Evaluar")

        Me.TabPage1.Text = UnitsConverter.Loc("Unformula", "No Formula")
        Me.TabPage2.Text = UnitsConverter.Loc("Values", "Valores")

        ' Stored before loading because Logger, ShowCorrEdit and the configuration keys all use
        ' it.
        fluidName_ = fluidName
        warningMsg_ = ""
        Dim dllDir As String = app_.CorrDllDir( _
            fluidName)

        ' A missing directory or an empty one adds a warning and leaves no correlations loaded.
        If Not Directory.Exists(dllDir) Then
            warningMsg_ = "<LI>" & UnitsConverter.Loc("Fluid's Correlations directory not found", "Directorio de Correlaciones del Fluido no encontrado")
        Else
            Dim newDomain As AppDomainSetup = New AppDomainSetup
            newDomain.LoaderOptimization = LoaderOptimization.MultiDomainHost
            Dim newIntDomain As AppDomain = AppDomain.CreateDomain("domIntegratePlanning", Nothing, newDomain)

            Dim dir As New DirectoryInfo(dllDir)
            Dim files() As FileInfo = dir.GetFiles("*.dll")

            If files.Count = 0 Then
                warningMsg_ = "<LI>" & UnitsConverter.Loc("Fluid's Correlations directory has not dll's", "Directorio de Correlaciones del Fluido no tiene dll's")
            End If

            ' Removes the previous fluid's correlations before any new one is added.
            app_.Clear(True)
            Dim asm As Reflection.Assembly

            For Each fi As FileInfo In files
                ' Set before compiling so Logger reports against this file.
                dllFile_ = fi.FullName
                ' Loading from bytes keeps the dll file itself from being held open by the loaded
                ' assembly.
                asm = Reflection.Assembly.Load( _
                File.ReadAllBytes(dllFile_))
                Dim compiler As New CorrelationCompiler( _
                fluidName, _
                AddressOf Logger)

                ' A Nothing result is skipped; the compiler reports its reasons through Logger.
                Dim corr As Correlation = compiler.CompileFromAssembly(asm)

                If Not corr Is Nothing Then
                    ' Each correlation is registered with its source path, the same base name with
                    ' a .corr extension inside the fluid's source directory.
                    app_.AddCorr( _
                        corr, _
                        Path.Combine( _
                            app_.CorrSrcDir( _
                                fluidName), _
                            Path.GetFileNameWithoutExtension( _
                                dllFile_) & ".corr"))

                End If

            Next
            AppDomain.Unload(newIntDomain)
        End If

        ' Runs even when no dll was found, so the grids and tree reflect an empty set.
        RefreshGUI()

        ' The warning names the fluid, the directory and each collected problem as a list item.
        If Not String.IsNullOrEmpty(warningMsg_) And msgOn Then
            GeneralUtilities.ShowWarning( _
            String.Format( _
                UnitsConverter.Loc("Fluid {0} has some Problems in its Correlations directory {1}:<UL>{2}</UL><CENTER>Please " & _
                  "manually fix it in the <IMG src='{3}'> menu and {4} again.</CENTER>", _
                  "El fluido {0} tiene problemas en su directorio de correlaciones {1}:<UL>{2}</UL><CENTER>Por favor " & _
                  "corríjalo manualmente en el menú <IMG src='{3}'> y vuelva a {4}.</CENTER>"), _
                PvtHelper.LocalizeUnit(fluidName_), _
                app_.CorrDllDir( _
                    fluidName_), _
                warningMsg_, _
                "Edit.bmp", _
                UnitsConverter.Loc("Evaluate", "Evaluar")))
        End If

    End Sub

    ''' <summary>
    ''' Called by the compiler; each message becomes one list item prefixed with the current dll
    ''' name.
    ''' </summary>
    Private Sub Logger(ByVal e As String)
        warningMsg_ &= "<LI>" & Path.GetFileName(dllFile_) & " -> " & e
    End Sub

    ''' <summary>
    ''' Rebuilds everything from the controller in a fixed order: property lists first, then
    ''' restored settings, then the grids and tree that use both.
    ''' </summary>
    Public Sub RefreshGUI()
        Try
            SetPVTLists()
            ' Must run after SetPVTLists and before SetPVTtree, because it restores selPvt_ and
            ' the root selections the tree marks as checked.
            Dim config As Boolean = GetConfiguration()

            SetGridInput()

            ClearGridTab()

            SetPVTtree()

            ' When nothing could be restored, Clear drops any partial selection and disables the
            ' inputs.
            If Not config Then
                Clear()
            End If
        Catch ex As Exception
            GeneralUtilities.ShowError(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The tree's roots are the properties that have correlations. The input grid's rows are those
    ''' and every property their correlations need, in PVTEnum order.
    ''' </summary>
    Private Sub SetPVTLists()
        dstPVT_.Clear()
        srcPVT_.Clear()
        ' Iterates in enum order, so both lists start in that order before the needed properties
        ' are appended.
        For Each id As PVTEnum In [Enum].GetValues(GetType(PVTEnum))
            Dim corrs As ArrayList = app_.GetRootFactory(id).Corrs
            If corrs.Count = 0 Then Continue For
            dstPVT_.Add(id)
            srcPVT_.Add(id)
            For Each corr As Correlation In corrs
                srcPVT_.AddRange(corr.GetAllNeeded)
            Next
        Next
        ' A property needed by several correlations, or needed while also being a root, appears
        ' only once after this.
        srcPVT_ = GeneralUtilities.Distinct(srcPVT_)
        srcPVT_.Sort()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree with one root per entry of dstPVT_ and one child per correlation, checking
    ''' the root and children of selPvt_ that the controller has selected, then plots if such a root
    ''' exists.
    ''' </summary>
    Private Sub SetPVTtree()
        corrTreeMenu_.Items.Clear()
        corrTreeMenu_.Items.Add( _
            UnitsConverter.Loc("Edit", "Editar"))

        corrTree_.Nodes.Clear()

        Dim list As Object()
        Dim track As Boolean = False

        For Each nro As PVTEnum In dstPVT_
            list = app_.GetRootCorrList(nro)
            With corrTree_.Nodes
                ' The root's Tag holds its property and each child's Tag holds its correlation's
                ' file name, which ShowCorrEdit opens.
                Dim rootNode As TreeNode = .Add(fluid_.Name(nro))
                rootNode.Tag = nro
                Dim j As Integer = 0
                Dim pvtNode As TreeNode
                Dim corrFileOfNode As String
                For Each corrName As String In list
                    ' j pairs each name with the correlation at the same position in the root
                    ' factory's list.
                    corrFileOfNode = CType(app_.GetRootFactory(nro).Corrs(j), Correlation).FileName
                    pvtNode = .Item(.Count - 1).Nodes.Add(corrName)
                    pvtNode.Tag = corrFileOfNode
                    j += 1

                    ' Only the selected property's branch gets checks and expansion; a child is
                    ' checked when a selected correlation has its name.
                    If nro = selPvt_ Then
                        track = True

                        For Each c As Correlation In app_.Items
                            If corrName = c.Name Then
                                pvtNode.Checked = True
                            End If
                        Next

                        ' Checked here by code, so corrTree_AfterCheck ignores it because its
                        ' action is not a mouse click.
                        If Not rootNode.Checked Then
                            rootNode.Checked = True
                            rootNode.ExpandAll()
                        End If
                    End If
                Next
            End With
        Next


        If track Then
            Plot()
        End If
    End Sub

    Private Sub corrTree_MenuItemClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles corrTreeMenu_.ItemClicked
        ShowCorrEdit()
    End Sub

    ''' <summary>
    ''' Opens the editor for the selected child node's correlation file and, when the editor saved,
    ''' reloads the fluid without the warning message.
    ''' </summary>
    Public Sub ShowCorrEdit()
        ' Root nodes stand for properties and have no file to edit.
        If corrTree_.SelectedNode.Parent Is Nothing Then
            Return
        End If

        Dim fileName As String = _
            CStr(corrTree_.SelectedNode.Tag)

        If Not String.IsNullOrEmpty(fileName) Then
            If File.Exists(fileName) Then
                Dim ed As New CorrelationEditor(app_, fluidName_, fileName)
                ed.ShowDialog()
                If ed.IsSaved Then
                    ReInit(fluidName_, False)
                End If
            Else
                GeneralUtilities.ShowWarning( _
                    UnitsConverter.Loc("A file the was not found. Please update your " & _
                    "correlations from the Setup menu or download it from the website <a href=" & _
                    Chr(34) & "http://www.correlations.example/files.php?nav=Netting" & Chr(34) & ">" & _
                    "http://www.correlations.example</a> it's file " & Chr(34) & "" & fileName & Chr(34), _
                    "No se encuentra el archivo. Por favor actualice sus correlaciones, " & _
                    "como se describe en el menu de configuración o descárguelo de <a href=" & _
                    Chr(34) & "http://www.correlations.example/files.php?nav=Netting" & Chr(34) & ">" & _
                    "www.correlations.example</a> el archivo " & Chr(34) & "" & fileName & Chr(34)))

            End If
        Else
            GeneralUtilities.ShowWarning( _
                          UnitsConverter.Loc("The file has not been specified. Please specify a file in the file " & _
                          "column.", "El archivo no ha sido especificado. Por favor especifique un archivo para editar."))
        End If
    End Sub

    Private Sub ClearGridTab()
        tabGrid_.Rows.Clear()
        tabGrid_.Rows.Add()
        tabGrid_.AllowUserToAddRows = False
    End Sub

    Private Sub SetGridInput()
        inputGrid_.Rows.Clear()
        If srcPVT_.Count > 0 Then
            inputGrid_.Rows.Add(srcPVT_.Count)
        End If
        Dim pvt As PVTEnum
        Dim i As Integer = 0
        Dim dstrow_ As DataGridViewRow

        For Each pvt In srcPVT_

            dstrow_ = inputGrid_.Rows(i)

            dstrow_.Tag = pvt

            dstrow_.Cells(0).Value = fluid_.Name(pvt)
            PVTSelector(i).Value = Nothing
            UnitCell(i).Value = Nothing
            GeneralUtilities.MarkRowReadOnly(inputGrid_.Rows(i))
            i += 1
        Next
        inputGrid_.AllowUserToAddRows = False
    End Sub

#Region " Tree "

    Private Sub corrTree_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles corrTree_.MouseClick
        If e.Button = MouseButtons.Right Then
            corrTree_.SelectedNode = _
                corrTree_.GetNodeAt(e.X, e.Y)
            If corrTree_.SelectedNode Is Nothing OrElse corrTree_.SelectedNode.Parent Is Nothing Then
                Return
            End If
            corrTreeMenu_.Show(corrTree_, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub corrTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles corrTree_.AfterSelect
        ' The edit button is enabled only for child nodes, the only nodes whose Tag is a file.
        Main.btnEditCorr_.Enabled = Not corrTree_.SelectedNode.Parent Is Nothing
    End Sub
    ''' <summary>
    ''' Handles a user check: resets the selection, propagates the check to the node's children,
    ''' then rebuilds the selection from the tree and plots it.
    ''' </summary>
    Private Sub corrTree_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles corrTree_.AfterCheck
        ' Code sets Checked in SetPVTtree and through SetNodeChecked; ignoring those changes keeps
        ' this handler from running again inside itself.
        If e.Action <> TreeViewAction.ByMouse Then
            Return
        End If

        ' Clear drops every previous root selection, so only the branch found below is selected
        ' afterwards.
        Clear()
        GeneralUtilities.SetNodeChecked( _
            e.Node, _
            e.Node.Checked, True)
        e.Node.ExpandAll()

        If e.Node.Nodes.Count = 0 And e.Node.Parent Is Nothing Then
            GeneralUtilities.ShowWarning("There is not correlation found in this tree.")
            Exit Sub
        End If

        Dim parentPvt As TreeNode = Nothing
        Dim selected As Boolean = False

        ' Searches from the last root backwards, so when several roots are checked the one lowest
        ' in the tree wins.
        For i As Integer = dstPVT_.Count - 1 To 0 Step -1
            parentPvt = corrTree_.Nodes(i)
            If parentPvt.Checked Then
                selPvt_ = dstPVT_(i)
                selected = True
                corrTree_.SelectedNode = _
                    parentPvt
                Exit For
            End If
        Next

        ' With no root checked the graph image is removed and nothing is plotted.
        If Not selected Then
            corrGraph_.Image = Nothing
            Exit Sub
        End If

        ' index counts every child, checked or not, so it matches the position of the correlation
        ' within its root.
        Dim index As Integer = 0
        For Each node As TreeNode In parentPvt.Nodes

            If node.Checked Then
                app_.AddSelRootCorr( _
                    selPvt_, _
                    index)
            End If

            index += 1
        Next

        Plot()
    End Sub

    ''' <summary>
    ''' Pushes child selections to the controller, refreshes the X axis choice and range or clears
    ''' everything when there is none, then titles the Y axis after selPvt_.
    ''' </summary>
    Private Sub Plot()
        ApplyChildCorrelations()

        If ShowFluidPVTFromGui() Then
            ScanPVT()
        Else
            Clear()
            SetPVTtree()
        End If

        Dim pane As ZedGraph.GraphPane
        Dim pvt_ As Value = fluid_.Item(selPvt_)
        pane = chart_.GraphPane
        pane.Title.Text = pvt_.Name
        pane.YAxis.Title.Text = pvt_.FullName
        Me.chart_.Refresh()
        resGrid_.Columns(1).HeaderText = pvt_.FullName
    End Sub

    ''' <summary>
    ''' Enables the inputs and fills the X axis combo with the properties GetTabNodes returns,
    ''' keeping fluidPVT_ selected; returns False when that list is empty.
    ''' </summary>
    Private Function ShowFluidPVTFromGui() As Boolean
        SetEnabledGUI(True)
        pvtIndexes_ = app_.GetTabNodes()

        If pvtIndexes_.Count = 0 Then
            GeneralUtilities.ShowWarning(UnitsConverter.Loc("Check an item of evaluation list to get the X axis and " & _
                "calculate the correlations.", "Marque un item de la lista de evaluación para obtener el eje X y calcular las correlaciones."))
            Return False
        End If
        Dim items As New ArrayList

        Dim nro As PVTEnum
        For Each nro In pvtIndexes_
            items.Add(fluid_.Name(nro))
        Next
        GeneralUtilities.BindComboCell( _
            ComboCell(), _
            items.ToArray, _
            fluid_.Name(fluidPVT_))

        Return True
    End Function

    ''' <summary>
    ''' Applies the X axis choice: resets results, takes the chosen property out of the correlation
    ''' chain, refreshes ranges and the input list, then fills the range row in the property's unit.
    ''' </summary>
    Private Sub ScanPVT()
        ClearDirtyArray()
        Dim i As Integer
        Dim combo As DataGridViewComboBoxCell
        combo = ComboCell()
        ' IndexOf gives -1 when the value is not an item, which Math.Max turns into 0, the first
        ' choice.
        i = Math.Max( _
            combo.Items.IndexOf( _
                combo.Value), 0)

        ' A different X property than the restored one means the restored range does not apply.
        If Not newFluid_ And fluidPVT_ <> pvtIndexes_(i) Then
            newFluid_ = True
        End If

        fluidPVT_ = _
            pvtIndexes_(i)

        ' The swept property is an input of the sweep, so no correlation is used to compute it.
        app_.UnUseCorr( _
            fluidPVT_)


        ' Else branch keeps the restored range this once and makes later calls reset ranges again.
        If newFluid_ Then
            ApplyChildCorrelations()
            app_.SetRanges(fluid_)
        Else
            newFluid_ = True
        End If

        ShowFluidPVTFromGui()
        SetNeededValueList()
        ShowFluidPVT()
        Dim pvt_ As Value = _
            fluid_.Item(fluidPVT_)

        With pvt_
            Dim x As DataGridViewComboBoxCell
            x = SelectUnit()

            ' A unit already chosen in the range row is kept by converting the property to it
            ' before its limits are read.
            If Not x.Value Is Nothing Then
                .ConvertTo(x.Value)
            End If

            If .Sup < .Inf Then
                GeneralUtilities.ShowWarning(UnitsConverter.Loc("The lower limit must be bigger than the value. Try again", "El límite inferior debe ser mayor que el valor. Intente de nuevo") & _
                                    fluid_.Name(fluidPVT_))
            End If

            ' A limit of 0 leaves the cell's current value as it is.
            If .Inf <> 0 Then
                StartCell().Value = GeneralUtilities.RoundSignificant(.Inf)
            End If
            If .Sup <> 0 Then
                EndCell().Value = _
                              GeneralUtilities.RoundSignificant(.Sup)
            End If

            GeneralUtilities.BindComboCell(x, _
                .Units.ToArray, .UnitCurr)
        End With


        ' For example Start 0 and End 25 with no restored step give a step of 2.5.
        If fluidStep_ > 0 Then
            StepCell().Value = fluidStep_
            fluidStep_ = 0
        Else
            StepCell().Value = GeneralUtilities.RoundSignificant((EndCell.Value - StartCell.Value) / POINTS_)
        End If

        Me.chart_.GraphPane.XAxis.Title.Text = pvt_.FullName
        Me.chart_.Refresh()

        resGrid_.Columns(0).HeaderText = pvt_.FullName
    End Sub

    ''' <summary>
    ''' Changes the range unit: converts Start and End from the property's current unit to the one
    ''' just chosen, recomputes the step and then switches the property's unit.
    ''' </summary>
    Private Sub ConvertTab()
        Dim cells As DataGridViewCell() = _
             UnitsConverter.MakeArray(Of DataGridViewCell)( _
                StartCell, _
                EndCell)

        Dim pvt_ As Value = _
                fluid_.Item(fluidPVT_)

        For Each dgv As DataGridViewCell In cells
            ' Uses UnitCurr as the source unit, so this must run before ConvertTo below changes
            ' it.
            dgv.Value = GeneralUtilities.RoundToTenPlaces(pvt_.Units.Convert(pvt_.UnitCurr, SelectUnit.Value, dgv.Value))
        Next

        StepCell().Value = (EndCell().Value _
            - StartCell().Value) / POINTS_

        pvt_.ConvertTo(SelectUnit.Value)

        chart_.GraphPane.XAxis.Title.Text = pvt_.FullName

        Me.chart_.Refresh()

        resGrid_.Columns(0).HeaderText = pvt_.FullName

        ' Earlier results were in the old unit, so they are discarded.
        ClearDirtyArray()
    End Sub
    ''' <summary>
    ''' Prepares each input row: all rows are made read-only, then rows the selection needs, other
    ''' than the Y and X properties, are highlighted, given units, a value and, where the property
    ''' has its own correlations, a correlation choice.
    ''' </summary>
    Private Sub SetNeededValueList()
        needPVT_ = app_.GetAllNeeded()

        Dim i As Integer = -1

        Dim pvt As PVTEnum
        For Each pvt In srcPVT_
            i += 1
            GeneralUtilities.MarkRowReadOnly( _
                inputGrid_.Rows(i))

            If pvt = selPvt_ Or pvt = fluidPVT_ Then
                Continue For
            End If

            If Not needPVT_.Contains( _
                pvt) Then
                Continue For
            End If

            GeneralUtilities.HighlightRow( _
                inputGrid_.Rows(i))
            Dim tvc As DataGridViewComboBoxCell = UnitCell(i)

            With fluid_.Item(pvt)
                If Not tvc.Value Is Nothing Then
                    .ConvertTo(tvc.Value)
                End If

                GeneralUtilities.BindComboCell(tvc, _
                    .Units.ToArray, .UnitCurr)
                Dim dgvc As DataGridViewCell = ValueCell(i)

                ' A typed number is kept; an empty or non-numeric cell gets the stored magnitude
                ' when it has been set, otherwise the property's lower limit.
                If Not IsNumeric(dgvc.Value) Then
                    If .IsDirty Then
                        dgvc.Value = GeneralUtilities.RoundSignificant(.Magnitude)
                    Else
                        dgvc.Value = .Inf
                    End If
                End If
            End With
            If app_.GetRootFactory(pvt) Is Nothing Then
                Continue For
            End If
            Dim corrArray As New ArrayList

            ' The first choice stands for entering a value by hand, which is why RemoveSelChild
            ' subtracts 1 from the chosen index.
            corrArray.Add( _
                UnitsConverter.Loc("To edit", "A editar"))

            Dim result As Object() = app_.GetChildCorrList(pvt)
            If Not IsArray(result) Then
                Continue For
            End If

            corrArray.AddRange( _
                result)


            Dim selNodeName As String = ""
            Dim node As CorrelationTree = _
                                app_.GetNode(pvt)
            ' Without a selected child correlation, the name shown in the row is offered to the
            ' controller and kept only if it accepts it.
            If node Is Nothing Then
                selNodeName = PVTSelector(i).Value

                If Not app_.SetSelChildCorr( _
                    pvt, selNodeName) Then
                    selNodeName = ""
                End If
            Else
                selNodeName = node.Name
            End If

            GeneralUtilities.BindComboCell( _
                    PVTSelector(i), _
                     corrArray.ToArray, _
                     selNodeName)
        Next
    End Sub

    ''' <summary>
    ''' Appends DOT statements for each correlation node below pvtIndex, one box per node and an
    ''' edge from parentText to it, recursing until a node has no children.
    ''' </summary>
    Private Sub CreateSubtree( _
            ByVal pvtIndex As PVTEnum, _
            ByVal parentText As String, _
            ByRef sb As StringBuilder)
        Dim list As Object() = _
                app_.GetCorrNodes(pvtIndex)
        Dim pvt_i As Object
        For Each pvt_i In list

            Dim selName As String = _
                PvtHelper.GetShortName(pvt_i)

            ' Labels other than the selected property's add the name of the correlation chosen for
            ' that node, such as a short name followed by a comma and that name.
            If pvt_i <> selPvt_ Then
                selName &= "," & _
                    app_.GetNode(pvt_i).Name
            End If

            sb.Append(String.Format( _
                           "node [fontsize=12];""{0}"" [shape=rectangle, fontname=verdana, label=""{0}""];""{1}"" -> ""{0}"";" & vbCrLf, _
                selName, _
                parentText))
            CreateSubtree(pvt_i, selName, sb)
        Next

    End Sub

    ''' <summary>
    ''' Draws the dependency graph: builds DOT text for every needed property that has no node of
    ''' its own, renders it to a JPEG with the dot program from the bin directory, and shows the
    ''' image.
    ''' </summary>
    Private Sub ShowFluidPVT()
        Me.resTab_.SelectedIndex = 0
        Try

            Dim sb As New StringBuilder

            sb.AppendLine("digraph g{")
            sb.AppendLine("graph[rankdir =TD];")
            sb.AppendLine("node [fontname=verdana];")
            sb.AppendLine("node[fontsize = 12, penwidth=2];")
            sb.AppendLine("size =""20,20""")


            For Each pvtIndex As Object In _
                app_.GetAllNeeded()

                If app_.GetNode(pvtIndex) Is Nothing Then
                    CreateSubtree( _
                        pvtIndex, _
                        PvtHelper.GetShortName(pvtIndex), sb)
                End If
            Next


            sb.AppendLine("}")
            Dim fileInput As String = _
                System.IO.Path.GetTempFileName
            File.WriteAllText( _
                fileInput, _
                sb.ToString())


            Dim fileOut As String = _
                Path.GetTempFileName

            Dim info As New System.Diagnostics.ProcessStartInfo("dot")
            With info
                .WorkingDirectory = _
                    Path.Combine( _
                        AppDomain.CurrentDomain.BaseDirectory, "bin")
                .Arguments = String.Format("-Tjpg -o ""{1}"" ""{0}""", fileInput, fileOut)
                .WindowStyle = ProcessWindowStyle.Hidden
            End With

            Dim pr As System.Diagnostics.Process = _
                System.Diagnostics.Process.Start(info)

            ' The image is read only after dot has finished writing the output file.
            pr.WaitForExit()

            Dim image As System.Drawing.Image = _
                System.Drawing.Image.FromFile( _
                    fileOut)

            ' A picture smaller than the box in both directions is shown at its own size, any
            ' larger one is scaled to fit.
            If image.Width < corrGraph_.Width And _
                image.Height < corrGraph_.Height Then
                corrGraph_.SizeMode = _
                    PictureBoxSizeMode.Normal
            Else
                corrGraph_.SizeMode = _
                    PictureBoxSizeMode.Zoom

            End If

            ' The previous image is released with the file it keeps open.
            Dim previous = corrGraph_.Image
            corrGraph_.Image = image
            If previous IsNot Nothing Then previous.Dispose()
            pr.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies a child correlation choice: index 0 means the value is typed by hand, any other
    ''' index selects the correlation at index - 1, then the inputs and graph are refreshed.
    ''' </summary>
    Private Sub RemoveSelChild(ByVal pvt As PVTEnum, ByVal index As Integer)
        ClearDirtyArray()
        If index = 0 Then
            app_.UnUseCorr(pvt)
        Else
            app_.SetSelChildCorr(pvt, index - 1)
        End If
        ApplyChildCorrelations()
        ShowFluidPVTFromGui()
        SetNeededValueList()
        ShowFluidPVT()
    End Sub

    ''' <summary>
    ''' Reads the row's number in the property's current unit, converts the property to the unit
    ''' just chosen and writes the converted value back.
    ''' </summary>
    Private Sub ConvertInput(ByVal row As Integer)
        Dim pvt_ As Value
        With ValueCell(row)
            pvt_ = fluid_.Item(inputGrid_.Rows(row).Tag)
            pvt_.Magnitude = CDbl(.Value)
            .Value = GeneralUtilities.RoundToTenPlaces(pvt_.ConvertTo(UnitCell(row).Value))
        End With
    End Sub

    ''' <summary>
    ''' Sweeps the X property from Start to End by Step, evaluating every selected correlation at
    ''' each point, then copies computed values into the input grid, draws the curves and table, and
    ''' saves the settings.
    ''' </summary>
    Private Sub btnEval__Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEval_.Click
        Dim nodes As Object()
        Dim j As Integer
        Dim current As Double
        Dim res As Object
        Dim pvt As PVTEnum

        resTab_.SelectedIndex = 1
        ' The typed inputs must be in the fluid before any correlation is evaluated.
        SetInputValues()
        fluidInf_ = CDbl(StartCell().Value)
        fluidSup_ = CDbl(EndCell().Value)
        fluidStep_ = CDbl(StepCell().Value)
        fluidUnit_ = CStr(SelectUnit().Value)

        If Not IsIdle() Then
            ClearDirtyArray()
        End If

        ' Index 0 is left unused so curve j lines up with app_.Item(j).
        ReDim Preserve oy_(app_.Count)
        For j = 1 To app_.Count
            oy_(j) = New Double() {}
        Next

        current = fluidInf_
        ' A non-positive step or a reversed range evaluates no point. For Start 0, End 25, Step 10
        ' the points are 0, 10, 20 and 25, since a step past End is clipped to End.
        While fluidInf_ <= fluidSup_ And 0 < fluidStep_ And current <= fluidSup_
            fluid_.Val(fluidPVT_) = current
            ReDim Preserve ox_(UBound(ox_) + 1)
            ox_(UBound(ox_)) = current
            ' Pressure is marked tabulated only when it is the swept property.
            fluid_.Item(PVTEnum.Pressure).IsTabulated = (PVTEnum.Pressure = fluidPVT_)

            If Not IsIdle() Then
                For j = 1 To app_.Count
                    Try
                        res = app_.Item(j).Eval(fluid_)
                    Catch ex As Exception
                        ' A correlation that throws at one point gets NaN there, and the sweep
                        ' carries on.
                        res = Double.NaN
                    End Try
                    ReDim Preserve oy_(j)(UBound(oy_(j)) + 1)
                    oy_(j)(UBound(oy_(j))) = CDbl(res)
                Next
            End If

            ' Ends after End itself has been evaluated, which the clipping below guarantees for
            ' any positive step.
            If current = fluidSup_ Then
                Exit While
            End If

            If fluidSup_ < current + fluidStep_ Then
                current = fluidSup_
            Else
                current += fluidStep_
            End If
        End While

        IsIdle()
        ' After the sweep the fluid holds the last point's values; properties produced by
        ' correlation nodes get those values shown in their rows.
        nodes = app_.GetCorrNodes()
        j = -1
        For Each pvt In srcPVT_
            j += 1
            If pvt <> selPvt_ And nodes.Contains(pvt) Then
                ValueCell(j).Value = GeneralUtilities.RoundSignificant(fluid_.Val(pvt))
            End If
        Next

        If Not IsIdle() Then
            SetFirstRow()
            SetResults()
        End If

        SaveConfiguration()
    End Sub

    ''' <summary>
    ''' Copies each needed input row's value into the fluid, skipping the Y and X properties, which
    ''' the sweep computes or sets.
    ''' </summary>
    Private Sub SetInputValues()
        Dim i As Integer = -1
        Dim pvt As PVTEnum
        For Each pvt In srcPVT_
            i += 1
            If pvt = selPvt_ Or pvt = fluidPVT_ Then
                Continue For
            End If
            If needPVT_.Contains(pvt) Then
                fluid_.Val(pvt) = CDbl(ValueCell(i).Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Random.Next excludes its upper bound, so each color channel ranges from 0 to 254.
    ''' </summary>
    Public Function GetRandomColor() As Color
        Return Color.FromArgb(255, random_.Next(0, 255), random_.Next(0, 255), random_.Next(0, 255))
    End Function

#End Region

#Region " Input and Show El Result"

    ''' <summary>
    ''' Hovering over a range cell starts editing it, unless an edit is pending or the cell is a
    ''' combo showing nothing.
    ''' </summary>
    Private Sub tab__CellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles tabGrid_.CellMouseEnter
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
            Return
        End If
        If tabGrid_.IsCurrentCellDirty Then
            Return
        End If
        Dim cell As DataGridViewCell = tabGrid_.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If GeneralUtilities.IsComboDisplayNothing(cell) Then
            Return
        End If
        tabGrid_.CurrentCell = cell
        ' Errors raised while starting the edit are ignored.
        On Error Resume Next
        tabGrid_.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls, so the handler added here is chosen by which cell is
    ''' being edited and removed again in tab__CellEndEdit.
    ''' </summary>
    Private Sub tab__EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles tabGrid_.EditingControlShowing
        If TypeOf (e.Control) Is ComboBox Then
            cboTable_ = e.Control
            If tabGrid_.CurrentCell Is ComboCell() Then
                AddHandler cboTable_.SelectedIndexChanged, AddressOf XProperty_SelectedIndexChanged
            ElseIf tabGrid_.CurrentCell Is SelectUnit() Then
                AddHandler cboTable_.SelectedIndexChanged, AddressOf TabUnits_SelectedIndexChanged
            End If
        ElseIf TypeOf (e.Control) Is TextBox Then
            txtTable_ = e.Control
            AddHandler txtTable_.KeyPress, AddressOf GeneralUtilities.RestrictNumericKeyPress
        End If
    End Sub

    ''' <summary>
    ''' Committing at once makes the new combo choice the cell's Value before the
    ''' SelectedIndexChanged handlers read it.
    ''' </summary>
    Public Sub tab__CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabGrid_.CurrentCellDirtyStateChanged
        With tabGrid_
            If .CurrentCell Is ComboCell() Or _
                .CurrentCell Is SelectUnit() Then
                .CommitEdit( _
                    DataGridViewDataErrorContexts.Commit)
            End If
        End With
    End Sub

    Private Sub tab__CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tabGrid_.CellEndEdit
        If Not cboTable_ Is Nothing Then
            RemoveHandler cboTable_.SelectedIndexChanged, AddressOf XProperty_SelectedIndexChanged
            RemoveHandler cboTable_.SelectedIndexChanged, AddressOf TabUnits_SelectedIndexChanged
            cboTable_ = Nothing
        End If

        If Not txtTable_ Is Nothing Then
            RemoveHandler txtTable_.KeyPress, AddressOf GeneralUtilities.RestrictNumericKeyPress
            txtTable_ = Nothing
        End If
    End Sub

    Private Sub tab__MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabGrid_.MouseLeave
        tabGrid_.EndEdit()
    End Sub

    Private Sub XProperty_SelectedIndexChanged( _
    ByVal sender As System.Object, ByVal e As System.EventArgs)
        tabGrid_.NotifyCurrentCellDirty(True)
        tabGrid_.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ScanPVT()
    End Sub
    Private Sub TabUnits_SelectedIndexChanged( _
    ByVal sender As System.Object, ByVal e As System.EventArgs)
        tabGrid_.NotifyCurrentCellDirty(True)
        tabGrid_.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ConvertTab()
    End Sub

#Region " Grid Input"
    ''' <summary>
    ''' Hovering starts editing only for value, correlation and unit cells of properties the
    ''' selection needs, other than the X property.
    ''' </summary>
    Private Sub input_CellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles inputGrid_.CellMouseEnter

        If e.RowIndex < 0 Or _
            e.ColumnIndex < 1 Then
            Return
        End If

        With inputGrid_
            If .IsCurrentCellDirty Then
                Return
            End If

            Dim row As DataGridViewRow = _
                .Rows(e.RowIndex)

            Dim pvt As PVTEnum = row.Tag

            If pvt <> fluidPVT_ And app_.IsNeed(pvt) Then
                Dim cell As DataGridViewCell = _
                    row.Cells(e.ColumnIndex)

                If GeneralUtilities.IsComboDisplayNothing(cell) Then
                    Return
                End If
                .CurrentCell = _
                    cell
                On Error Resume Next
                .BeginEdit(True)
            End If

        End With
    End Sub
    ''' <summary>
    ''' Column 1 holds the child correlation choice and column 3 the unit, each getting its own
    ''' handler.
    ''' </summary>
    Private Sub input_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles inputGrid_.EditingControlShowing
        If TypeOf (e.Control) Is ComboBox Then
            cboTable_ = e.Control
            If inputGrid_.CurrentCell.ColumnIndex = 1 Then
                AddHandler cboTable_.SelectedIndexChanged, AddressOf ChildCorr_SelectedIndexChanged
            ElseIf inputGrid_.CurrentCell.ColumnIndex = 3 Then
                AddHandler cboTable_.SelectedIndexChanged, AddressOf InputUnit_SelectedIndexChanged
            End If
        ElseIf TypeOf (e.Control) Is TextBox Then
            txtTable_ = e.Control
            AddHandler txtTable_.KeyPress, AddressOf GeneralUtilities.RestrictNumericKeyPress
        End If
    End Sub
    Public Sub input__CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inputGrid_.CurrentCellDirtyStateChanged
        With inputGrid_
            Dim r As Integer = .CurrentCell.RowIndex
            If .CurrentCell Is PVTSelector(r) Or _
                .CurrentCell Is UnitCell(r) Then

                .CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Removes the handlers added in input_EditingControlShowing so they do not stack on the reused
    ''' editing control.
    ''' </summary>
    Private Sub input_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles inputGrid_.CellEndEdit
        If Not cboTable_ Is Nothing Then
            RemoveHandler cboTable_.SelectedIndexChanged, AddressOf ChildCorr_SelectedIndexChanged

            RemoveHandler cboTable_.SelectedIndexChanged, AddressOf InputUnit_SelectedIndexChanged
            cboTable_ = Nothing
        End If

        If Not txtTable_ Is Nothing Then
            RemoveHandler txtTable_.KeyPress, AddressOf GeneralUtilities.RestrictNumericKeyPress
            txtTable_ = Nothing
        End If
    End Sub

    Private Sub input_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles inputGrid_.MouseLeave
        inputGrid_.EndEdit()
    End Sub

    ''' <summary>
    ''' Commits the chosen correlation, applies it and refreshes the inputs, then re-enters edit
    ''' mode on the current cell.
    ''' </summary>
    Private Sub ChildCorr_SelectedIndexChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs)

        inputGrid_.NotifyCurrentCellDirty( _
            True)
        inputGrid_.CommitEdit(DataGridViewDataErrorContexts.Commit)

        RemoveSelChild( _
            inputGrid_.CurrentRow.Tag, _
            cboTable_.SelectedIndex)
        inputGrid_.BeginEdit( _
           True)

    End Sub
    ''' <summary>
    ''' Commits the chosen unit and converts the row's value into it.
    ''' </summary>
    Private Sub InputUnit_SelectedIndexChanged( _
    ByVal sender As System.Object, ByVal e As System.EventArgs)

        inputGrid_.NotifyCurrentCellDirty( _
            True)
        inputGrid_.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ConvertInput(inputGrid_.CurrentCell.RowIndex)
    End Sub
#End Region

    ''' <summary>
    ''' Shows the table for the correlation picked in the result combo.
    ''' </summary>
    Private Sub cboRes__SelectedIndexChanged( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRes_.SelectedIndexChanged
        SetResults()
    End Sub

#End Region
    ''' <summary>
    ''' The range grid has a single row: X property, Start, End, Step and unit in columns 0 to 4.
    ''' </summary>
    Private Function ComboCell() As DataGridViewComboBoxCell
        Return Me.tabGrid_.Rows(0).Cells(0)
    End Function
    Private Function StartCell() As DataGridViewCell
        Return Me.tabGrid_.Rows(0).Cells(1)
    End Function
    Private Function EndCell() As DataGridViewCell
        Return Me.tabGrid_.Rows(0).Cells(2)
    End Function
    Private Function StepCell() As System.Windows.Forms.DataGridViewCell
        Return Me.tabGrid_.Rows(0).Cells(3)
    End Function
    Private Function SelectUnit() As DataGridViewComboBoxCell
        Return Me.tabGrid_.Rows(0).Cells(4)
    End Function

    ''' <summary>
    ''' Input row j holds name, correlation choice, value and unit in columns 0 to 3.
    ''' </summary>
    Private Function PVTSelector(ByVal j As Integer) As System.Windows.Forms.DataGridViewComboBoxCell
        Return Me.inputGrid_.Rows(j).Cells(1)
    End Function
    Private Function ValueCell(ByVal j As Integer) As System.Windows.Forms.DataGridViewCell
        Return Me.inputGrid_.Rows(j).Cells(2)
    End Function
    Private Function UnitCell(ByVal j As Integer) As System.Windows.Forms.DataGridViewComboBoxCell
        Return Me.inputGrid_.Rows(j).Cells(3)
    End Function
    ' Shows the chart coordinates under the mouse
    Private Function chart_MouseMove(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean Handles chart_.MouseMoveEvent
        Dim gp As ZedGraph.GraphPane = Nothing
        Dim ValuePlot_X As Double, ValuePlot_Y As Double
        Dim point As New PointF(e.X, e.Y)
        gp = sender.MasterPane.FindChartRect(point)
        If Not gp Is Nothing Then
            gp.ReverseTransform(point, _
                 ValuePlot_X, ValuePlot_Y)
            toolTip_.SetToolTip(Me.chart_, "(" & _
               ValuePlot_X.ToString("f2") & "," & _
               ValuePlot_Y.ToString("f2") & ")")
        Else
            toolTip_.SetToolTip(Me.chart_, String.Empty)
        End If

        ' Returning False leaves ZedGraph's own mouse handling in place.
        Return False
    End Function

    ''' <summary>
    ''' Reads a setting scoped to the current fluid, the key being the fluid name, a dot and the
    ''' given key, for example a fluid named X with key FluidInf gives X.FluidInf.
    ''' </summary>
    Default ReadOnly Property GetConfig( _
        ByVal key As String) As String
        Get
            Return app_.GetConfig( _
                Me.fluidName_ & _
                "." & _
                key)
        End Get
    End Property
    Public Sub SetConfig( _
        ByVal key As String, ByVal val As String)
        app_.SetConfig( _
            Me.fluidName_ & _
            "." & key, _
            val)
    End Sub

    ''' <summary>
    ''' Rewrites the configuration: keeps the last tab, language and the four source directories
    ''' across ClearConfig, writes every unit, then this fluid's sweep, root selections, child
    ''' choices and input values.
    ''' </summary>
    Private Sub SaveConfiguration()
        ' These values are read before ClearConfig, which would otherwise remove them.
        Dim lastTabIndex As Integer = _
            app_.GetConfig(Config.LastTabViewIndex)
        Dim oilDir As String = _
             app_.CorrSrcDir(OilFluid)
        Dim gasDir As String = _
             app_.CorrSrcDir(GasFluid)
        Dim waterDir As String = _
             app_.CorrSrcDir(WaterFluid)
        Dim pipeDir As String = _
             app_.CorrSrcDir(PipeFluid)
        Dim language As String = app_.GetConfig(Config.Language)

        app_.ClearConfig()

        app_.SetConfig( _
                Config.LastTabViewIndex, _
                lastTabIndex)
        app_.SetConfig(Config.Language, language)


        app_.CorrSrcDir(OilFluid) = _
            oilDir
        app_.CorrSrcDir(GasFluid) = _
             gasDir
        app_.CorrSrcDir(WaterFluid) = _
            waterDir
        app_.CorrSrcDir(PipeFluid) = _
            pipeDir
        Dim un As Units
        For Each un In app_.UnitsAll
            app_.SetConfig(un.Name, un.ToString)
        Next
        SetConfig( _
            "Pvt" _
            , CInt(selPvt_))

        SetConfig( _
            "FluidPVT", _
            CInt(fluidPVT_))

        SetConfig( _
            "FluidInf", _
            fluidInf_)

        SetConfig( _
            "FluidSup", _
            fluidSup_)

        SetConfig( _
            "FluidStep", _
            fluidStep_)

        SetConfig( _
            "FluidUnit", _
            fluidUnit_)

        For Each rootIndex As Integer In app_.SelRootCorrIndexes
            ' Only selected roots get a key; GetConfiguration treats a missing key as not
            ' selected.
            SetConfig("SelRoot" & rootIndex, "1")
        Next

        For Each needed As Object In app_.GetAllNeeded()
            If needed <> fluidPVT_ And needed <> selPvt_ Then
                Dim node As CorrelationTree = app_.GetNode(needed)
                If Not node Is Nothing Then
                    SetConfig("PVTFactory" & CStr(needed), node.Name)
                End If
                ' Each needed input except the Y and X properties is saved as its own text form
                ' and read back with FromString.
                SetConfig(CStr(needed), _
                       fluid_.Item(needed).ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Restores the saved sweep, root selections, child choices and input values for this fluid;
    ''' any failure resets the Y and X properties to 0, clears the controller's selections and
    ''' returns False.
    ''' </summary>
    Private Function GetConfiguration() As Boolean
        Try

            selPvt_ = Integer.Parse(Me("Pvt"))
            fluidPVT_ = _
                CInt(Me("FluidPVT"))
            fluidInf_ = GeneralUtilities.ParseNumber(Me("FluidInf"))
            fluidSup_ = GeneralUtilities.ParseNumber(Me("FluidSup"))
            fluidStep_ = GeneralUtilities.ParseNumber(Me("FluidStep"))
            fluidUnit_ = Me("FluidUnit")


            ' The restored range is applied in the restored unit.
            With fluid_.Item(fluidPVT_)
                .ConvertTo(fluidUnit_)
                .Inf = fluidInf_
                .Sup = fluidSup_
            End With

            newFluid_ = False

            Dim nodes() As Object = app_.GetRootCorrList(selPvt_)
            Dim i As Integer = 0
            Dim dataNode As Object
            Dim corrName As String

            ' Key SelRoot followed by the position is checked for each correlation of the restored
            ' property, matching what SaveConfiguration writes.
            For Each dataNode In nodes
                corrName = Me.GetConfig("SelRoot" & i)
                If Not String.IsNullOrEmpty(corrName) AndAlso _
                    CBool(corrName) Then
                    app_.AddSelRootCorr( _
                        selPvt_, _
                        i)
                End If
                i += 1
            Next

            For Each dataNode In app_.GetAllNeeded()
                If dataNode = fluidPVT_ Then
                    Continue For
                End If

                corrName = Me.GetConfig("PVTFactory" & CStr(dataNode))

                If Not String.IsNullOrEmpty(corrName) Then
                    app_.SetSelChildCorr( _
                        dataNode, corrName)
                End If

                fluid_.Item(dataNode).FromString(Me.GetConfig(CStr(dataNode)))
            Next

            Return True
        Catch ex As Exception
            selPvt_ = 0
            fluidPVT_ = 0
            app_.Clear(False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Passes every input row's correlation choice to the controller, for each property other than
    ''' selPvt_ that has its own correlations, going from the last row to the first.
    ''' </summary>
    Private Sub ApplyChildCorrelations()
        For i As Integer = srcPVT_.Count - 1 To 0 Step -1
            Dim pvt As PVTEnum = srcPVT_(i)
            If pvt <> selPvt_ And Not app_.GetRootFactory(pvt) Is Nothing Then

                Dim corrName As String = PVTSelector(i).Value

                app_.SetSelChildCorr( _
                    pvt, _
                    corrName)
            End If
        Next

    End Sub

#Region " Inner fields "
    ''' <summary>
    ''' Adds one curve and one result combo item per correlation, both in controller order, so combo
    ''' index k corresponds to oy_(k + 1), and fits the X axis to the range.
    ''' </summary>
    Private Sub SetFirstRow()
        Me.cboRes_.Enabled = True
        Me.cboRes_.Items.Clear()

        For i As Integer = 1 To app_.Count Step 1
            Dim curveName As String = app_.Item(i).Name
            cboRes_.Items.Add(curveName)
            Dim randomColor As Drawing.Color = GetRandomColor()
            Dim lineItem As ZedGraph.LineItem = _
                chart_.GraphPane.AddCurve( _
                    curveName, _
                    New ZedGraph.PointPairList( _
                        ox_, _
                        oy_(i)), _
                    randomColor, ZedGraph.SymbolType.Circle)
            lineItem.Line.Width = 2
            lineItem.Symbol.Fill = New ZedGraph.Fill(randomColor)
            lineItem.Symbol.Size = 5
        Next

        ' Selecting the first item raises SelectedIndexChanged, which fills the table.
        cboRes_.SelectedIndex = 0

        With chart_
            With .GraphPane.XAxis
                .Scale.Min = StartCell.Value
                .Scale.Max = EndCell().Value
                .MajorGrid.IsVisible = True
            End With
            With .GraphPane.YAxis
                .MajorGrid.IsVisible = True
            End With

            .AxisChange()
            .Invalidate()

            .GraphPane.Legend.Position = _
                    ZedGraph.LegendPos.TopCenter
        End With

        Me.resGrid_.Columns(0).ValueType = GetType(Object)
        Me.resGrid_.Columns(1).ValueType = GetType(Object)
    End Sub
    ''' <summary>
    ''' Fills one table row per X value with the Y value of the correlation picked in the result
    ''' combo.
    ''' </summary>
    Private Sub SetResults()
        With resGrid_
            resGrid_.AllowUserToAddRows = True
            .Rows.Clear()
            If ox_.Length > 0 Then
                .Rows.Add( _
                    ox_.Length)
            End If

            Dim i As Integer
            Dim j As Integer
            For i = LBound(ox_) To UBound(ox_)
                j = i - LBound(ox_)
                .Rows(j).Cells(0).Value = GeneralUtilities.RoundSignificant(ox_(i))
                .Rows(j).Cells(1).Value = GeneralUtilities.RoundSignificant(oy_(cboRes_.SelectedIndex + 1)(i))
            Next
            resGrid_.AllowUserToAddRows = False
        End With

    End Sub

#End Region
    ''' <summary>
    ''' Returns False, so each Not IsIdle() check in this class passes.
    ''' </summary>
    Private Function IsIdle() As Boolean
        Return False
    End Function
#Region " Enabled GUI "
    ''' <summary>
    ''' Drops all selections, disables the inputs, makes every input row read-only and discards
    ''' results.
    ''' </summary>
    Private Sub Clear()
        app_.Clear(False)

        selPvt_ = 0
        SetEnabledGUI(False)
        Dim i As Integer
        For i = 0 To srcPVT_.Count - 1 Step 1
            GeneralUtilities.MarkRowReadOnly(inputGrid_.Rows(i))
        Next
        ClearDirtyArray()
    End Sub
    Private Sub SetEnabledGUI(ByVal downObjsON As Boolean)
        tabGrid_.Enabled = downObjsON
        inputGrid_.Enabled = downObjsON
        btnEval_.Enabled = downObjsON
    End Sub
#End Region
    ''' <summary>
    ''' Discards the sweep data, the curves and the table, and disables the result combo until a new
    ''' evaluation.
    ''' </summary>
    Private Sub ClearDirtyArray()

        ox_ = New Double() {}
        ' An empty jagged array, ready for the ReDim Preserve in btnEval__Click.
        oy_ = New Double(-1)() {}
        cboRes_.Enabled = False

        resGrid_.Rows.Clear()
        chart_.GraphPane.CurveList.Clear()

    End Sub

End Class
End Namespace
