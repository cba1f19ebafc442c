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

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class

''' <summary>Reaches the private members of the program's classes.</summary>
Public Module Reflect
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim t = target.GetType()
        Do Until t.GetField(name, Flags) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, Flags).GetValue(target)
    End Function
End Module
