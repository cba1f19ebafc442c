' Compiles every correlation source file in a chosen folder on a background thread, registers each
' result with the controller, and lists per-file outcomes in a grid. The Run button either starts
' the worker or, while it runs, aborts it. The worker reads the folder through Invoke, clears the
' controller's correlations, rebuilds the output subfolder, then compiles the files one by one.
' LogErr is handed to the compiler and LogOk is called after each registration; both marshal to
' the UI thread and read the file name and progress fields the loop sets.
Imports VisualPVTCore.UnitsConverter
Imports GeneralHelpers

Namespace VisualPVT
<Serializable()> _
Public Class CorrelationImport
    ' controller
    Private contr As Controller
    ' working thread
    Private worker As Threading.Thread
    ' we are computing ?
    Private isComputing As Boolean
    ' current file name
    Private currentShort As String
    ' current value for progress bar
    Private currentProgress As Integer
    ' folder with correlations has changed
    Private _isDirty As Boolean
    ' fluid whose correlations are imported
    Private fluidName As String

    ''' <summary>
    ''' Search pattern for GetFiles; only files directly in the chosen folder are matched, not those
    ''' in subfolders.
    ''' </summary>
    Private Const _source As String = "*.corr"
    Private Const _cannotFindFolder As String = "Cannot find the folder '"
    Private Const _cannotFindSrc As String = "' with the correlation sources."
    Private Const _folderNotFound As String = "Folder not found"
    Private Const _correlationsLoaded As String = "Correlations loaded."
    Private Const _success As String = "Success"
    Private Const _run As String = "Run"

    ''' <summary>
    ''' fluidName is passed to the compiler and is the key under which the source folder is recorded
    ''' after a run.
    ''' </summary>
    Public Sub New(ByVal cntr As Controller, ByVal fluidName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contr = cntr
        Me.fluidName = fluidName
    End Sub

    ''' <summary>
    ''' reset controls to initial state
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartGUI()
        progBar_.Value = 0
        resGrid_.Rows.Clear()
        Me.groupBox_.Text = Loc("Files to process:", ":")
        lblFile_.Text = ""
        ' Counters start at 0 because LogOk and LogErr parse these labels with CInt before
        ' incrementing them.
        OkCountLabel.Text = 0
        lblErrs_.Text = 0
    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun_.Click
        ' While a run is active the same button acts as Cancel: the worker is aborted and the
        ' controls are restored.
        If isComputing Then
            worker.Abort()
            SetBeforeStartGUI()
        Else
            txtFolder_.Enabled = False
            btnBrowse_.Enabled = False
            btnRun_.Text = Loc("Cancel", "Cancel button")
            isComputing = True
            StartGUI()

            ' LoadFromSrc runs off the UI thread, so every control it touches is reached through
            ' Invoke or an InvokeRequired helper.
            worker = New Threading.Thread(AddressOf LoadFromSrc)
            worker.Start()
        End If
    End Sub

    ''' <summary>
    ''' compiles files in folder
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadFromSrc()
        ' The text box is read through a synchronous Invoke because the worker thread may not
        ' access controls directly.
        Dim sourceFolder As String = Invoke(New Func(Of String)(Function() txtFolder_.Text))

        If Not IO.Directory.Exists(sourceFolder) Then
            SetBeforeStartGUI()
            Invoke(New MethodInvoker(Sub() GeneralUtilities.ShowError(Loc(_cannotFindFolder & sourceFolder & _cannotFindSrc, _folderNotFound))))
            ' The folder check comes before contr.Clear, so nothing has changed and the form is
            ' not dirty.
            _isDirty = False
            Exit Sub
        End If

        ' remove old correlations
        ' their src code will be used for rollback if any file fails to compile
        contr.Clear(True)

        ' Set right after clearing, so callers see that the controller changed even if the run is
        ' aborted later.
        _isDirty = True

        Dim sourceDir As New IO.DirectoryInfo(sourceFolder)

        Dim resultFiles() As IO.FileInfo = sourceDir.GetFiles(_source)
        Dim compiler As New CorrelationCompiler(fluidName, AddressOf LogErr)

        ' set count files in groupBox
        SetGroupBoxText(resultFiles.Count)

        ' create correlations directory
        Dim corrDir = IO.Path.Combine(sourceFolder, Controller.DIR_CORR_DLL)
        ' The output folder is prepared only when there is at least one source file; existing
        ' contents are emptied first.
        If resultFiles.Length > 0 Then
            If IO.Directory.Exists(corrDir) Then
                DeleteDirectoryContents(corrDir)
            Else
                IO.Directory.CreateDirectory(corrDir)
            End If
        End If

        Dim currentIndex As Integer = 1
        For Each fi As IO.FileInfo In resultFiles
            currentShort = fi.Name
            ' VB "/" divides as Double and the result is rounded into the Integer, e.g. file 1 of
            ' 3 gives 33 and file 3 of 3 gives 100; the loop runs only when Count > 0, so there is
            ' no division by zero.
            currentProgress = (currentIndex / resultFiles.Count) * 100
            Dim corr = compiler.CompileFromFile(fi.FullName, corrDir)

            If corr IsNot Nothing Then '# file compiled successfully
                Dim fact = contr.GetRootFactory(corr.PropID)
                ' With no root factory for the property ID, the compiled assembly is deleted and
                ' no grid row is written for that file; a False from AddCorr also writes no row.
                If fact IsNot Nothing Then '# root factory found
                    If contr.AddCorr(corr, fi.FullName) Then
                        LogOk()
                    End If
                Else
                    IO.File.Delete(compiler.params_.OutputAssembly)
                End If
            End If

            currentIndex += 1 '# increment index
        Next

        ' resort by status descending
        Invoke(New MethodInvoker(Sub() resGrid_.Sort(resGrid_.Columns(1), System.ComponentModel.ListSortDirection.Descending)))

        ' Shown after every completed loop, however many files failed.
        Invoke(New MethodInvoker(Sub() GeneralUtilities.ShowInfo(Loc(_correlationsLoaded, _success))))

        ' This records the source folder as the fluid's for later runs.
        contr.CorrSrcDir(fluidName) = sourceFolder

        ' Re-enables the folder controls and clears isComputing so the button acts as Run again.
        SetBeforeStartGUI()
    End Sub

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property

    Public Delegate Sub UpdateGroupBoxTextCb(ByVal filesCount As Integer)
    Private Sub SetGroupBoxText(ByVal filesCount As Integer)
        ' Called from the worker, so it re-invokes itself on the UI thread before touching the
        ' group box.
        If Me.InvokeRequired Then
            Invoke(New UpdateGroupBoxTextCb(AddressOf SetGroupBoxText), filesCount)
        Else
            Me.groupBox_.Text = Loc("Files found", "no. files") & filesCount
        End If
    End Sub

    Public Delegate Sub SetBeforeStartGUICb()
    Private Sub SetBeforeStartGUI()
        If Me.InvokeRequired Then
            Invoke(New SetBeforeStartGUICb(AddressOf SetBeforeStartGUI))
        Else
            txtFolder_.Enabled = True
            btnBrowse_.Enabled = True
            btnRun_.Text = Loc(_run, "Run")
            isComputing = False
        End If
    End Sub

    ''' <summary>
    ''' update progress bar status
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub LogOkCb()
    ''' <summary>
    ''' Reads currentShort and currentProgress set by the loop; Invoke blocks the worker, so they
    ''' still describe the current file.
    ''' </summary>
    Private Sub LogOk()
        If Me.InvokeRequired Then
            Invoke(New LogOkCb(AddressOf LogOk))
        Else
            progBar_.Value = currentProgress
            lblFile_.Text = currentShort
            OkCountLabel.Text = CInt(OkCountLabel.Text) + 1
            LogRes(currentShort, " compiled succesfully")
        End If
    End Sub

    ''' <summary>
    ''' update progress bar status
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub LogErrCb(ByVal msg As String)
    ''' <summary>
    ''' Used by the compiler as its error callback; it updates the same progress fields and adds a
    ''' row with the compiler's message.
    ''' </summary>
    Private Sub LogErr(ByVal msg As String)
        If Me.InvokeRequired Then
            Invoke(New LogErrCb(AddressOf LogErr), msg)
        Else
            progBar_.Value = currentProgress
            lblFile_.Text = currentShort
            lblErrs_.Text = CInt(lblErrs_.Text) + 1
            LogRes(currentShort, msg)
        End If
    End Sub

    ''' <summary>
    ''' Runs only on the UI thread via LogOk or LogErr; column 1 holds the status text the final
    ''' sort uses.
    ''' </summary>
    Private Sub LogRes(ByVal file As String, ByVal msg As String)
        Dim row As New DataGridViewRow()
        row.CreateCells(resGrid_)
        row.Cells(0).Value = file
        row.Cells(1).Value = msg
        resGrid_.Rows.Add(row)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose_.Click
        Me.Close()
    End Sub

    Private Sub CorrelationImport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub CorrelationImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled only when the worker is alive and the user declines to abort it.
        If IsRunning() Then
            e.Cancel = True
        End If
    End Sub

    Private Function IsRunning() As Boolean
        If worker IsNot Nothing AndAlso worker.IsAlive Then
            Dim res = MsgBox(Loc("Compiler is working. Abort compilation and exit?", "Compiler is working. Abort compilation and exit?"), MsgBoxStyle.YesNo)
            If (res = MsgBoxResult.Yes) Then
                worker.Abort()
            Else
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_.Click
        Dim SelectFolder As New FolderBrowserDialog
        SelectFolder.ShowNewFolderButton = True
        SelectFolder.SelectedPath = txtFolder_.Text
        If SelectFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFolder_.Text = SelectFolder.SelectedPath
            ' Clears results of any earlier run once a new folder is picked.
            StartGUI()
        End If
    End Sub
End Class
End Namespace
