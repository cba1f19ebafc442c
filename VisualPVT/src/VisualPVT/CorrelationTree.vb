' Holds a tree of correlations in which each node wraps one correlation and has one child per
' property that correlation needs, so a property can be computed from other computed properties.
' Setting RootCorr rebuilds the children as empty placeholders; SetNode, SetNodes and Sync graft
' filled subtrees into matching placeholders, and Clear prunes them. Eval prepares BOB, HO and BO
' in the fluid from the relevant subtrees, then DoEvaluate runs children before the node's own
' correlation. A node without a correlation contributes nothing and evaluates to zero.
Namespace VisualPVT
Public Class CorrelationTree
    Inherits VisualPVTCore.Correlation

    ''' <summary>
    ''' Nothing marks an empty placeholder, whose propID_ is still set so it can be found and filled
    ''' later.
    ''' </summary>
    Private mCorrelation As VisualPVTCore.Correlation
    ''' <summary>
    ''' Children are keyed by the needed PVTEnum value, and the Contains check keeps at most one
    ''' child per needed property.
    ''' </summary>
    Private mChildNode As Collection

    Sub New()
        ' The base is built with no data; the node's identity comes from propID_, assigned later
        ' by RootCorr or by the parent.
        MyBase.New(Nothing, "", "")
        mChildNode = New Collection
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Dim mName As String = ""
            If Not mCorrelation Is Nothing Then
                mName = mCorrelation.Name
            End If

            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Serializes the tree recursively as "PropID:child,child;", skipping empty children; a node
    ''' with no filled children yields only its PropID, and an empty node yields "".
    ''' </summary>
    Public ReadOnly Property ToString() As String
        Get
            If mCorrelation Is Nothing Then Return ""
            Dim li_list As ArrayList = New ArrayList
            For Each li As VisualPVT.CorrelationTree In mChildNode
                If Not li.RootCorr Is Nothing Then
                    li_list.Add(li.ToString)
                End If
            Next

            Dim res As String = PropID
            If li_list.Count Then
                res &= ":" & Join(li_list.ToArray, ",") & ";"
            End If
            Return res
        End Get
    End Property
    Public Overrides Sub SetRanges(ByRef f As VisualPVTCore.Fluids)
        If Not mCorrelation Is Nothing Then mCorrelation.SetRanges(f)
    End Sub

    Public Property RootCorr() As VisualPVTCore.Correlation
        Get
            Return mCorrelation
        End Get
        Set(ByVal value As VisualPVTCore.Correlation)
            ' Clearing first means that assigning a new root discards every subtree grafted under
            ' the old one.
            Clear()
            mCorrelation = value
            If mCorrelation Is Nothing Then Exit Property
            propID_ = mCorrelation.PropID
            Dim child As VisualPVT.CorrelationTree

            ' New children are placeholders carrying only propID_; GetNode will not return them
            ' until a correlation is set on them.
            For Each newParam As VisualPVTCore.PVTEnum In mCorrelation.GetAllNeeded
                child = New CorrelationTree
                child.propID_ = newParam

                If Not mChildNode.Contains(newParam) Then
                    mChildNode.Add(child, newParam)
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Replaces every node in this subtree whose propID_ matches, not just the first. The child
    ''' collection is shared by reference with the donor node, so later changes to one subtree also
    ''' appear in the other.
    ''' </summary>
    Sub SetNode(ByVal id As VisualPVTCore.PVTEnum, ByVal node As VisualPVT.CorrelationTree)
        If id = propID_ Then
            If node Is Nothing Then
                Clear()
            Else
                mCorrelation = node.RootCorr
                mChildNode = node.mChildNode
            End If
        Else
            Dim child As CorrelationTree
            For Each child In mChildNode
                child.SetNode(id, node)
            Next
        End If
    End Sub
    ''' <summary>
    ''' For each property needed anywhere in this tree, finds the first filled node for it in tree
    ''' and grafts it into every matching position here.
    ''' </summary>
    Sub SetNodes(ByVal tree As CorrelationTree)
        Dim node As CorrelationTree
        For Each id As VisualPVTCore.PVTEnum In GetAllNeeded()
            node = tree.GetNode(id)
            If Not node Is Nothing Then Me.SetNode(id, node)
        Next
    End Sub

    ''' <summary>
    ''' Passing Me makes all positions for the same property share the first filled subtree found in
    ''' pre-order, so a property needed in several places is computed the same way.
    ''' </summary>
    Sub Sync()
        SetNodes(Me)
    End Sub

    ''' <summary>
    ''' Empties every matching node, leaving it as a placeholder; the recursion stops at a match
    ''' because its children are gone.
    ''' </summary>
    Sub Clear(ByVal id As Object)
        If id = Me.propID_ Then
            Me.Clear()
            Exit Sub
        Else
            Dim child As CorrelationTree
            For Each child In mChildNode
                child.Clear(id)
            Next
        End If
    End Sub
    Sub Clear()
        mCorrelation = Nothing
        mChildNode.Clear()
    End Sub

    ''' <summary>
    ''' Pre-order depth-first search that returns only nodes with a correlation, so placeholders are
    ''' never returned; Nothing if none match.
    ''' </summary>
    Function GetNode(ByVal id As VisualPVTCore.PVTEnum) As VisualPVT.CorrelationTree
        Dim ret As VisualPVT.CorrelationTree = Nothing
        If id = Me.propID_ And Not mCorrelation Is Nothing Then
            ret = Me
        Else
            For Each child As VisualPVT.CorrelationTree In mChildNode
                ret = child.GetNode(id)
                If Not ret Is Nothing Then Exit For
            Next
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Duplicates are kept when several correlations need the same property; an empty node gives an
    ''' empty array.
    ''' </summary>
    Overrides Function GetAllNeeded() As Object()
        Dim ret As ArrayList = New ArrayList
        If Not mCorrelation Is Nothing Then
            ret.AddRange(mCorrelation.GetAllNeeded)
            For Each Tree As VisualPVT.CorrelationTree In mChildNode
                ret.AddRange(Tree.GetAllNeeded)
            Next
        End If

        Return ret.ToArray
    End Function
    ''' <summary>
    ''' Returns Nothing when no filled node exists for id.
    ''' </summary>
    Overloads Function GetAllNeeded(ByVal id As Integer) As Object()
        Dim res() As Object = Nothing
        Dim fnd As VisualPVT.CorrelationTree = GetNode(id)
        If Not fnd Is Nothing Then
            res = fnd.RootCorr.GetAllNeeded
        End If
        Return res
    End Function

    Function GetCorrNodes() As Object()
        Dim ret As ArrayList = New ArrayList
        If Not mCorrelation Is Nothing Then
            ret.Add(mCorrelation.PropID)
            For Each Tree As VisualPVT.CorrelationTree In mChildNode
                ret.AddRange(Tree.GetCorrNodes)
            Next
        End If

        Return ret.ToArray
    End Function

    ''' <summary>
    ''' Lists, in pre-order, the PropIDs of filled nodes whose correlation needs id.
    ''' </summary>
    Function GetCorrNodes(ByVal id As VisualPVTCore.PVTEnum) As Object()
        Dim ret As ArrayList = New ArrayList
        If Not mCorrelation Is Nothing Then
            If mCorrelation.IsNeed(id) Then
                ret.Add(mCorrelation.PropID)
            End If

            For Each Tree As VisualPVT.CorrelationTree In mChildNode
                ret.AddRange(Tree.GetCorrNodes(id))
            Next
        End If

        Return ret.ToArray
    End Function

    Public Overrides Function Eval(ByRef fluid As VisualPVTCore.Fluids) As Double
        ' An empty node returns the Double default, zero.
        If mCorrelation Is Nothing Then Exit Function
        Dim objNeeded As ArrayList = New ArrayList
        objNeeded.AddRange(GetAllNeeded)
        objNeeded.Add(VisualPVTCore.PVTEnum.HO)
        objNeeded.Add(VisualPVTCore.PVTEnum.BO)
        objNeeded.Add(mCorrelation.PropID)
        objNeeded = GeneralHelpers.GeneralUtilities.Distinct(objNeeded)

        Dim TempBOTree As CorrelationTree = Nothing
        For Each tree As VisualPVT.CorrelationTree In mChildNode
            ' The BOB subtree is evaluated first so its result is in the fluid before the RO and
            ' BO steps read it.
            TempBOTree = tree.GetNode(VisualPVTCore.PVTEnum.BOB)
            If Not TempBOTree Is Nothing Then
                TempBOTree.Eval(fluid)
                Exit For
            End If
        Next
        ' With no BOB subtree, a node needing both takes BO from the existing BOB value.
        If TempBOTree Is Nothing And IsNeed(VisualPVTCore.PVTEnum.BOB) And IsNeed(VisualPVTCore.PVTEnum.BO) Then fluid.Item(VisualPVTCore.PVTEnum.BOB).CopyTo(fluid.Item(VisualPVTCore.PVTEnum.BO))

        Dim TempROTree As CorrelationTree = Nothing
        For Each tree As VisualPVT.CorrelationTree In mChildNode
            TempROTree = tree.GetNode(VisualPVTCore.PVTEnum.RO)
            If Not TempROTree Is Nothing Then
                ' Swapping makes the RO subtree see BOB values in the BO slot; the second swap
                ' restores them, and the RO result is stored as HO.
                fluid.Item(VisualPVTCore.PVTEnum.BO).Swap(fluid.Item(VisualPVTCore.PVTEnum.BOB))
                fluid.Val(VisualPVTCore.PVTEnum.HO) = TempROTree.Eval(fluid)
                fluid.Item(VisualPVTCore.PVTEnum.BO).Swap(fluid.Item(VisualPVTCore.PVTEnum.BOB))
                Exit For
            End If
        Next

        If TempROTree Is Nothing And IsNeed(VisualPVTCore.PVTEnum.RO) Then
            fluid.Item(VisualPVTCore.PVTEnum.RO).CopyTo(fluid.Item(VisualPVTCore.PVTEnum.HO))
        End If
        Dim savedBO As VisualPVTCore.Value = Nothing

        ' Unless this node computes BO itself, BO is computed from its subtree and a clone kept,
        ' then restored after DoEvaluate so child evaluations do not leave a changed BO in the
        ' fluid.
        If Me.propID_ <> VisualPVTCore.PVTEnum.BO Then
            'backup BO
            Dim tempTree As VisualPVT.CorrelationTree = Nothing
            For Each tree As VisualPVT.CorrelationTree In mChildNode
                tempTree = tree.GetNode(VisualPVTCore.PVTEnum.BO)
                If Not tempTree Is Nothing Then
                    fluid.Val(VisualPVTCore.PVTEnum.BO) = tempTree.Eval(fluid)
                    Exit For
                End If
            Next
            savedBO = fluid.Item(VisualPVTCore.PVTEnum.BO).Clone()
        End If

        DoEvaluate(fluid)

        If Me.propID_ <> VisualPVTCore.PVTEnum.BO Then
            savedBO.CopyTo(fluid.Item(VisualPVTCore.PVTEnum.BO))
        End If

        ' The result is read back from the fluid, not taken from DoEvaluate's return value.
        Return fluid.Val(mCorrelation.PropID)

    End Function

    ''' <summary>
    ''' Post-order: every child is computed before this node's correlation reads its inputs from the
    ''' fluid.
    ''' </summary>
    Protected Overrides Function DoEvaluate(ByRef f As VisualPVTCore.Fluids) As Double
        If mCorrelation Is Nothing Then Exit Function
        For Each subc As CorrelationTree In mChildNode
            subc.DoEvaluate(f)
        Next
        Return mCorrelation.Eval(f)
    End Function
End Class
End Namespace
