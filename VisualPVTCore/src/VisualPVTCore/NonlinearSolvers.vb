Namespace VisualPVTCore
''' <summary>
''' Contains default non-linear solvers.
''' <para> Current release includes:
''' <para> 1. Solve - Simple bissection root finding.
''' </para></para>
''' </summary>
Public Module NonlinearSolvers
    ''' <summary>
    ''' Simple Bissection root finder.
    ''' <para>
    ''' Note: It is assumed that fun has only one root.
    ''' </para>
    ''' </summary>
    ''' <param name="fun">Function, for which root will be calculated.</param>
    ''' <param name="xmin">Left bound of the search interval.</param>
    ''' <param name="xmax">Right bound of the search interval.</param>
    ''' <param name="tol">Solution tolerance.</param>
    ''' <param name="itermax">Maximum iteration number.</param>
    ''' <returns>The rood of the given function.</returns>
    Public Function Solve(ByVal fun As Func(Of Double, Double), ByVal xmin As Double, ByVal xmax As Double, _
                           ByVal tol As Double, ByVal itermax As Integer) As Double

        Dim s, x0, f0, fmin, fmax As Double
        Dim i As Integer

        x0 = xmin : fmin = fun(xmin) : fmax = fun(xmax)
        ' The bounds must give values of strictly opposite sign; a zero at either bound is
        ' rejected as well.
        If (fmin * fmax >= 0.0) Then
            Err.Raise(vbObjectError, "", "Bad left and right bounds!") : Return Nothing
        End If

        ' x0 starts at the end where fun is negative, and s points toward the positive end.
        If fmin < 0.0 Then
            s = xmax - xmin : x0 = xmin
        Else
            s = xmin - xmax : x0 = xmax
        End If


        For i = 1 To itermax
            ' f0 is the trial x and fmax holds fun at that point.
            s *= 0.5 : f0 = x0 + s : fmax = fun(f0)
            ' x0 moves only onto points where fun <= 0, so the root stays between x0 and x0 + s.
            If fmax <= 0.0 Then x0 = f0
            ' Returns the lower-side bound x0, not the midpoint. For [0,1] with tol 0.01, s falls
            ' to 1/128 after 7 halvings.
            If Math.Abs(s) < tol Or fmax = 0 Then Return (x0)
        Next
        ' Err.Raise throws, so the Return below is never reached.
        Err.Raise(vbObjectError, "", "Maximum number of iterations for Bisection has been exceeded.")
        Return Nothing
    End Function

End Module
End Namespace
