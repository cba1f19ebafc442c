' Keeps a working list of Correlation objects that can be filtered by a PVTEnum, restored, sorted,
' reordered and listed by name. AddExcept snapshots the working list into corrsBase_ and then
' removes matching entries; Clear copies that snapshot back.
Imports VisualPVTCore
Imports GeneralHelpers

Namespace VisualPVT
<Serializable()> _
Public Class CorrelationFactory
    Public corrsBase_ As New ArrayList
    Public corrs_ As New ArrayList
    Default Public ReadOnly Property GetSelCorr(ByVal at As Integer) As Correlation
        Get
            ' A bad index or a non-Correlation item makes the getter return Nothing instead of
            ' throwing.
            On Error Resume Next
            Return DirectCast(corrs_.Item(at), Correlation)
        End Get
    End Property
    Public Sub AddExcept(ByVal id As PVTEnum)
        ' Snapshot taken before the first filtering so Clear can restore the unfiltered list; a
        ' list that is already filtered is shorter and keeps the earlier snapshot.
        If corrs_.Count >= corrsBase_.Count Then corrsBase_ = corrs_.Clone
        ' Looping over an array copy lets Remove change corrs_ without breaking the enumeration.
        For Each cor As Correlation In corrs_.ToArray
            If cor.IsNeed(id) Then corrs_.Remove(cor)
        Next
    End Sub
    Public Overridable ReadOnly Property Corrs() As ArrayList
        Get
            Return corrs_
        End Get
    End Property
    Public Sub Clear()
        If corrs_.Count <= corrsBase_.Count Then
            corrs_.Clear()
            ' Cloning leaves the snapshot unchanged by later filtering, so Clear can be called
            ' again.
            corrs_ = corrsBase_.Clone
        End If
    End Sub
    Public Sub Sort()
        corrs_.Sort(New CorrSorter())
    End Sub
    Public Sub Swap(ByVal i As Integer, ByVal j As Integer)
        GeneralUtilities.Swap(corrs_(i), corrs_(j))
    End Sub

    Public ReadOnly Property GetCorrList() As Object()
        Get
            Dim l As New ArrayList
            For Each c As Correlation In corrs_
                l.Add(c.Name)
            Next
            Return l.ToArray()
        End Get
    End Property

End Class
End Namespace
