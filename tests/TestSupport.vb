Imports System.Reflection

''' <summary>
''' Closes the modal dialogs that the code under test opens and keeps what each said: a message
''' box's text, or another form's title. A message box returns Answer; Handler sees any other
''' dialog before it is closed.
''' </summary>
Public NotInheritable Class Dialogs
    Implements IDisposable

    Private WithEvents ticker As New Timer With {.Interval = 50}
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public Handler As Action(Of Form)

    Public Sub New()
        ticker.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal Then Continue For
            Dim message = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If message Is Nothing Then
                Texts.Add(f.Text)
                Handler?.Invoke(f)
                f.Close()
            Else
                Texts.Add(CStr(message.GetValue(f)))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>Pumps window messages until done gives True or the time is up.</summary>
    Public Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 30)
        Dim till = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > till
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Also disposes every form still open, so that no finalizer of Mono's meets one.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub
End Class

''' <summary>Reaches the private members of the program's classes.</summary>
Public Module Reflect
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    Private Function Member(ByVal target As Object, ByVal name As String) As MemberInfo
        Dim t = target.GetType()
        Do Until t.GetMember(name, Flags).Length > 0
            t = t.BaseType
        Loop
        Return t.GetMember(name, Flags)(0)
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Try
            Return CType(Member(target, name), MethodInfo).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return CType(Member(target, name), FieldInfo).GetValue(target)
    End Function
End Module

''' <summary>Drives a correlation tab as its user does.</summary>
Public Module TabDriver
    ''' <summary>A tab for fluid on a shown form, loaded from a clean configuration.</summary>
    Public Function OpenTab(ByVal fluid As String, Optional ByVal clearConfig As Boolean = True) As VisualPVT.CorrelationGui
        If clearConfig Then
            Dim app As New VisualPVT.Controller
            app.ClearConfig()
        End If
        VisualPVTCore.UnitsConverter.RestoreDefaultUnits()
        Dim gui As New VisualPVT.CorrelationGui With {.Dock = DockStyle.Fill}
        Dim host As New Form With {.Size = New Size(1200, 700)}
        host.Controls.Add(gui)
        host.Show()
        gui.ReInit(fluid, False)
        Return gui
    End Function

    ''' <summary>Ticks a root of the tree with the mouse, which ticks all its correlations.</summary>
    Public Sub TickRoot(ByVal gui As VisualPVT.CorrelationGui, ByVal text As String)
        Dim node = gui.corrTree_.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
        node.Checked = True
        CallPrivate(gui, "corrTree_AfterCheck", gui.corrTree_, New TreeViewEventArgs(node, TreeViewAction.ByMouse))
    End Sub

    ''' <summary>The input grid's row of a property.</summary>
    Public Function InputRow(ByVal gui As VisualPVT.CorrelationGui, ByVal pvt As VisualPVTCore.PVTEnum) As DataGridViewRow
        Return gui.inputGrid_.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, VisualPVTCore.PVTEnum) = pvt)
    End Function

    ''' <summary>
    ''' Picks text in a combo cell as its user does: the cell made current and put in edit mode,
    ''' then the selection changed in the grid's editing control.
    ''' </summary>
    Public Sub Choose(ByVal cell As DataGridViewCell, ByVal text As String)
        Dim grid = cell.DataGridView
        grid.CurrentCell = cell
        grid.BeginEdit(True)
        Dim combo = CType(grid.EditingControl, ComboBox)
        combo.SelectedIndex = combo.Items.IndexOf(text)
    End Sub

    ''' <summary>Clicks the middle of a cell with the left button, as the grid receives a click.</summary>
    Public Sub Click(ByVal cell As DataGridViewCell)
        Dim grid = cell.DataGridView
        Dim r = grid.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each name In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            CallPrivate(grid, name, args)
        Next
    End Sub

    ''' <summary>Sets the X range: From, To and Step.</summary>
    Public Sub SetRange(ByVal gui As VisualPVT.CorrelationGui, ByVal from As Double, ByVal [to] As Double, ByVal [step] As Double)
        With gui.tabGrid_.Rows(0)
            .Cells(1).Value = from
            .Cells(2).Value = [to]
            .Cells(3).Value = [step]
        End With
    End Sub
End Module
