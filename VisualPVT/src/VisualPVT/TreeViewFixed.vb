Imports System.Windows.Forms

Namespace VisualPVT
Public Class TreeViewFixed
    Inherits TreeView

    Protected Overrides Sub WndProc(ByRef m As Windows.Forms.Message)
        Select Case m.Msg
            ' Skipping the base handler means a left double-click never toggles a node's
            ' expansion.
            Case &H203
                'This removes the H0203 message (which is a double mouse down message) sent to the TreeView
                m.Result = IntPtr.Zero
            Case Else
                'All other messages pass unaffected
                MyBase.WndProc(m)
        End Select
    End Sub

End Class
End Namespace
