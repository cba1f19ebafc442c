Namespace VisualPVT

    ''' --------------------------------------------------------------------
    ''' Summary:
    ''' Class to control VisualPVTDesign project.
    ''' -------------------------------------------------------------------- 
    <Serializable()> _
    Public Class Controller
        Inherits VisualPVTCore.Correlation

        ''' <summary>
        ''' Suffix of the configuration key that holds a fluid's correlation source folder.
        ''' </summary>
        Public Const CORR_DIR As String = ".CorrDir"

        ''' <summary>
        ''' Sub folder of a correlation source folder that holds the compiled correlations.
        ''' </summary>
        Public Const DIR_CORR_DLL As String = "Dll"

        ''' <summary>
        ''' One root factory per property, keyed by the property's number, and the module's unit
        ''' groups with any definition saved in the configuration applied.
        ''' </summary>
        Public Sub New()
            selRootIndexes = New ArrayList
            corrTrees = New Collection
            rootFactories = New Collection
            For Each id As VisualPVTCore.PVTEnum In [Enum].GetValues(GetType(VisualPVTCore.PVTEnum))
                rootFactories.Add(New CorrelationFactory, CStr(CInt(id)))
            Next
            allUnits = New ArrayList From {
                VisualPVTCore.unitsPres_, VisualPVTCore.unitsTemp_, VisualPVTCore.unitsDens_,
                VisualPVTCore.unitsMolMass_, VisualPVTCore.unitsRs_, VisualPVTCore.unitsCo_,
                VisualPVTCore.unitsFVF_, VisualPVTCore.unitsVisc_, VisualPVTCore.unitsTension_,
                VisualPVTCore.unitsHeatCapacity_, VisualPVTCore.unitsThermConduct_,
                VisualPVTCore.unitsMole_, VisualPVTCore.unitsSalinity_, VisualPVTCore.unitsLen_}
            For Each un As VisualPVTCore.Units In allUnits
                Dim saved As String = [GetConfig](un.Name)
                If Not String.IsNullOrEmpty(saved) Then un.FromString(saved)
            Next
        End Sub

        ''' <summary>
        ''' Returns the configuration file of the application.
        ''' </summary>
        Private ReadOnly Property CONFIG As System.Configuration.Configuration
            Get
                Return System.Configuration.ConfigurationManager.OpenExeConfiguration( _
                    System.Configuration.ConfigurationUserLevel.None)
            End Get
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Clear the application settings in the config file.
        ''' -------------------------------------------------------------------- 
        Public Sub ClearConfig()
            Dim conf = CONFIG
            conf.AppSettings.Settings.Clear()
            ' Saved in full: Mono writes no cleared collection back in the default Modified mode.
            conf.Save(System.Configuration.ConfigurationSaveMode.Full)
        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Retrun the setting value for a given key from config file.
        ''' If configuration key does not exist, returns Nothing.
        ''' -------------------------------------------------------------------- 
        Default Public ReadOnly Property [GetConfig](key As String) As String
            Get
                On Error Resume Next
                Return CONFIG.AppSettings.Settings(key).Value
            End Get
        End Property

        ''' <summary>
        ''' The setting of key converted to the type of def, or def when the key is not set.
        ''' </summary>
        Public Function GetConfigDef(Of T)(key As String, def As T) As T
            Dim val As String = [GetConfig](key)
            If String.IsNullOrEmpty(val) Then Return def
            Return CType(CObj(val), T)
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Put a key value pair into to config elements or add it if key does not exist.
        ''' -------------------------------------------------------------------- 
        Public Sub SetConfig(key As String, val As String)
            Dim conf = CONFIG
            Dim settings = conf.AppSettings.Settings
            If settings.AllKeys.Contains(key) Then
                settings.Item(key).Value = val
            Else
                settings.Add(key, val)
            End If

            conf.Save()
        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Add a correlation to this PVT.
        ''' -------------------------------------------------------------------- 
        Public Function AddCorr(corr As VisualPVTCore.Correlation, fname As String) As Boolean

            If corr Is Nothing Then Return False
            corr.FileName = fname
            Dim strID As String = CInt(corr.PropID)
            If Not rootFactories.Contains(strID) Then
                GeneralHelpers.GeneralUtilities.ShowError(VisualPVTCore.UnitsConverter.Loc("correlation ", "'") & corr.PropID.ToString)
                Return False
            ElseIf strID = VisualPVTCore.PVTEnum.Rso Then
                GetRootFactory(VisualPVTCore.PVTEnum.Pb).Corrs.Add(New GasOilRatioProxy(corr))
            End If

            GetRootFactory(CInt(strID)).Corrs.Add(corr)
            Return True
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Get a value of correlation libraries directory.
        ''' Remark:
        ''' The value stores in app.config file.
        ''' <para></para>
        ''' If key does note exsit or key's value is empty,
        ''' then return the fluid folder beside the executable if such a folder exists,
        ''' else the fluid folder in Documents + application title.
        ''' -------------------------------------------------------------------- 
        Public Property CorrSrcDir(fluidName As String) As String
            Get
                Dim result = [GetConfig](fluidName & CORR_DIR)
                If Not String.IsNullOrEmpty(result) Then Return result
                Dim assemblyPath = Reflection.Assembly.GetExecutingAssembly.Location
                Dim besideExe = IO.Path.Combine(IO.Path.GetDirectoryName(assemblyPath), fluidName)
                If System.IO.Directory.Exists(besideExe) Then Return besideExe

                Dim documentsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Return IO.Path.Combine(IO.Path.Combine(documentsPath, My.Application.Info.Title), fluidName)
            End Get
            Set(val As String)
                SetConfig(fluidName & CORR_DIR, val)
            End Set
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Get the disk path of correlation libraries.
        ''' Remark:
        ''' The path is a sub folder of <see cref="CorrSrcDir"></see>.
        ''' -------------------------------------------------------------------- 
        Public ReadOnly Property CorrDllDir(fluid As String) As String
            Get
                Return IO.Path.Combine(CorrSrcDir(fluid), DIR_CORR_DLL)
            End Get
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Get the root factory of the given property id.
        ''' -------------------------------------------------------------------- 
        Public ReadOnly Property [GetRootFactory](id As Integer) As CorrelationFactory
            Get
                On Error Resume Next
                Return rootFactories(CStr(id))
            End Get

        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Gets all of root correlation names in a special factory of rootID.
        ''' -------------------------------------------------------------------- 
        Public Function GetRootCorrList(id As Integer) As Object()
            On Error Resume Next
            Return GetRootFactory(id).GetCorrList
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Gets all of child correlation names in a special factory of rootID.
        ''' -------------------------------------------------------------------- 
        Public Function GetChildCorrList(id As Integer) As Object()
            If id = VisualPVTCore.PVTEnum.Rs Then
                For Each tree As CorrelationTree In corrTrees
                    If VisualPVTCore.PVTEnum.Pb = tree.PropID Or IsNeed(VisualPVTCore.PVTEnum.Pb) Then Return Nothing
                Next
            End If

            Return RootFactoryWithoutAll(id).GetCorrList
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Adds the selected root correlation of a factory as a new correlation tree.
        ''' -------------------------------------------------------------------- 
        Public Sub AddSelRootCorr(id As VisualPVTCore.PVTEnum, selCorr As Integer)
            propID_ = id
            Dim ct As New CorrelationTree
            ct.RootCorr = GetRootFactory(id)(selCorr)
            corrTrees.Add(ct, CStr(selCorr))
            selRootIndexes.Add(selCorr)
        End Sub
        Public ReadOnly Property SelRootCorrIndexes As Object()
            Get
                Return selRootIndexes.ToArray
            End Get
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Set the index of selected childCorr.
        ''' -------------------------------------------------------------------- 
        Public Sub SetSelChildCorr(id As Integer, selCorr As Integer)
            Dim Temp As New CorrelationTree
            Temp.RootCorr = RootFactoryWithoutAll(id)(selCorr)
            For Each ct As CorrelationTree In corrTrees
                Temp.SetNodes(ct)
            Next

            For Each ct As CorrelationTree In corrTrees
                ct.SetNode(id, Temp)
            Next
        End Sub

        Public Function SetSelChildCorr(id As Integer, selCorrName As String) As Boolean
            If String.IsNullOrEmpty(selCorrName) Then Return False
            Dim index As Integer = Array.IndexOf(Of Object)(If(GetChildCorrList(id), {}), selCorrName)
            If index >= 0 Then

                SetSelChildCorr(id, index)
                Return True
            Else

                Return False
            End If
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Gets the collection of correlation trees.
        ''' -------------------------------------------------------------------- 
        Public ReadOnly Property Items As Collection
            Get
                Return corrTrees
            End Get
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Returns the correlation tree of the key, or Nothing if there is none.
        ''' -------------------------------------------------------------------- 
        Public Function Item(key As Object) As Object
            Dim result As Object
            Try
                result = corrTrees(key)
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return corrTrees.Count
            End Get
        End Property

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Clear factories and tree.
        ''' -------------------------------------------------------------------- 
        Public Sub Clear(Optional clearAllCorrOn As Boolean = False)
            For Each cf As CorrelationFactory In rootFactories
                cf.Clear()
                If clearAllCorrOn Then cf.Corrs.Clear()
            Next
            corrTrees.Clear()
            selRootIndexes.Clear()

        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Return the correlation identities needed by the correlations.
        ''' -------------------------------------------------------------------- 
        Public Overrides Function GetAllNeeded() As Object()
            Dim results As New ArrayList
            For Each ct As CorrelationTree In corrTrees
                results.AddRange(ct.GetAllNeeded)
            Next
            results = GeneralHelpers.GeneralUtilities.Distinct(results)


            Dim bt As CorrelationTree = Nothing
            For Each ct As CorrelationTree In corrTrees
                bt = ct.GetNode(VisualPVTCore.PVTEnum.Pb)
                If bt IsNot Nothing Then Exit For
            Next
            If results.Contains(VisualPVTCore.PVTEnum.Pb) And _
                results.Contains(VisualPVTCore.PVTEnum.Rso) Then
                If bt Is Nothing Then
                    results.Remove(VisualPVTCore.PVTEnum.Rso)
                ElseIf Not bt.IsNeed(VisualPVTCore.PVTEnum.Rso) Then
                    results.Remove(VisualPVTCore.PVTEnum.Rso)
                End If
            End If

            If results.Contains(VisualPVTCore.PVTEnum.Bg) And _
                results.Contains(VisualPVTCore.PVTEnum.BgCalc) Then
                results.Remove(VisualPVTCore.PVTEnum.BgCalc)
            End If

            If VisualPVTCore.PVTEnum.PseudoReducedPres = Me.propID_ Or
               VisualPVTCore.PVTEnum.PseudoReducedTemp = Me.propID_ Or
                VisualPVTCore.PVTEnum.Pressure_Pseudocritical = Me.propID_ Or
                VisualPVTCore.PVTEnum.Temperature_Pseudocritical = Me.propID_ Then
                results.Remove(VisualPVTCore.PVTEnum.Z_Factor)

            End If
            Return results.ToArray
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Return the node in the correlation tree.
        ''' -------------------------------------------------------------------- 
        Public Function GetNode(id As VisualPVTCore.PVTEnum) As CorrelationTree
            For Each ct As CorrelationTree In corrTrees
                Dim ct2 As CorrelationTree = ct.GetNode(id)
                If ct2 Is Nothing Then Continue For
                Return ct2
            Next
            Return Nothing
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Return the selected childs of all trees
        ''' -------------------------------------------------------------------- 
        Public Function GetCorrNodes() As Object()
            Dim results As New ArrayList
            For Each tree As CorrelationTree In corrTrees
                results.AddRange(tree.GetCorrNodes)
            Next
            results = GeneralHelpers.GeneralUtilities.Distinct(results)
            Return results.ToArray
        End Function
        Public Function GetCorrNodes(id As VisualPVTCore.PVTEnum) As Object()
            Dim results As New ArrayList

            For Each tree As CorrelationTree In corrTrees
                results.AddRange(tree.GetCorrNodes(id))
            Next
            results = GeneralHelpers.GeneralUtilities.Distinct(results)
            Return results.ToArray
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Return all roots of correlation tree.
        ''' -------------------------------------------------------------------- 
        Public Function GetAllCorrelations() As ArrayList
            Dim results As New ArrayList
            For Each tree As CorrelationTree In corrTrees
                Dim arr() = tree.GetCorrNodes
                For Each id In arr
                    results.Add(tree.GetNode(id).RootCorr)
                Next
            Next
            Return results
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Returns whether the property is needed by the selected correlations.
        ''' Parameters:
        ''' propID - the property to look for.
        ''' Returns:
        ''' true - it is included in GetAllNeeded().
        ''' -------------------------------------------------------------------- 
        Public Overrides Function IsNeed(propID As VisualPVTCore.PVTEnum) As Boolean
            Dim arr As New ArrayList
            arr.AddRange(GetAllNeeded)
            Return arr.Contains(propID)
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Clear the factory's data of id.
        ''' -------------------------------------------------------------------- 
        Public Sub UnUseCorr(id As Object)
            For Each tree As CorrelationTree In corrTrees
                tree.Clear(id)
            Next
        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Set the common ranges of all correlations in the controller, i.e. the intersection of their ranges.
        ''' Parameters:
        ''' f - stores the fluid information, its value inf and sup will be setted if under specified unit.
        ''' -------------------------------------------------------------------- 
        Public Overrides Sub SetRanges(ByRef f As VisualPVTCore.Fluids)
            Dim props As Object() = GetAllNeeded()
            For Each propID As VisualPVTCore.PVTEnum In props

                Dim unit = ""
                If Not corrTrees.Count <= 0 Then
                    unit = corrTrees(1).RootCorr.InputFluid.Item(propID).UnitCurr
                End If

                For Each tree As CorrelationTree In corrTrees
                    Dim v0 As VisualPVTCore.Value = tree.RootCorr.InputFluid.Item(propID)
                    If v0.UnitCurr <> unit Then
                        unit = f.Item(propID).UnitCurr
                        Exit For
                    End If
                Next

                With f.Item(propID)
                    .ConvertTo(unit)
                    .Inf = 0
                    .Sup = 0
                End With
            Next

            Dim fluid As New VisualPVTCore.Fluids
            For Each corr As VisualPVTCore.Correlation In corrTrees
                corr.SetRanges(fluid)
                For Each id As VisualPVTCore.PVTEnum In props
                    Dim v1 As VisualPVTCore.Value = fluid.Item(id)
                    If v1.Inf = 0 And v1.Sup = 0 Or v1.Sup < v1.Inf Then Continue For

                    v1.ConvertTo(f.Item(id).UnitCurr)
                    With f.Item(id)
                        If .Inf = 0 And .Sup = 0 Then
                            .Inf = fluid.Item(id).Inf
                            .Sup = fluid.Item(id).Sup
                        Else
                            .Inf = Math.Max(.Inf, fluid.Item(id).Inf)
                            .Sup = Math.Min(.Sup, fluid.Item(id).Sup)
                        End If
                    End With
                Next
            Next
        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Evaluate every correlation tree and return the result of the last one.
        ''' -------------------------------------------------------------------- 
        Public Overrides Function Eval(ByRef f As VisualPVTCore.Fluids) As Double
            Dim results As Double
            For Each tree As CorrelationTree In corrTrees
                results = tree.Eval(f)
            Next

            Return results
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Gets the properties that are needed by all correlation trees in common.
        ''' -------------------------------------------------------------------- 
        Public Function GetTabNodes() As Object()
            Dim arr As New ArrayList
            For Each corr As VisualPVTCore.Correlation In corrTrees
                Dim arr2 As New ArrayList
                arr2.AddRange(corr.GetAllNeeded)
                If arr.Count < 1 Then
                    arr = arr2
                Else
                    arr = GeneralHelpers.GeneralUtilities.Intersect(arr, arr2)
                End If
                If arr.Count < 1 Then Exit For
            Next
            arr = GeneralHelpers.GeneralUtilities.Distinct(arr)
            arr.Sort()
            Return arr.ToArray
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Return the root factory of id without the correlations
        ''' already used in the correlation trees.
        ''' -------------------------------------------------------------------- 
        Private Function RootFactoryWithoutAll(id As Integer) As CorrelationFactory
            Dim Result As CorrelationFactory = GetRootFactory(id)
            Result.Clear()
            Dim arr() = GetCorrNodes(id)
            For Each a In arr
                Result.AddExcept(CInt(a))
            Next

            Return Result
        End Function

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Clears all root factories.
        ''' -------------------------------------------------------------------- 
        Private Sub ClearFluids()
            For Each cf As CorrelationFactory In rootFactories
                cf.Clear()
            Next

        End Sub

        ''' --------------------------------------------------------------------
        ''' Summary:
        ''' Gets a list of all supported units.
        ''' -------------------------------------------------------------------- 
        Public ReadOnly Property UnitsAll() As ArrayList
            Get
                Return allUnits
            End Get
        End Property

#Region "Private fields"
        Private selRootIndexes As ArrayList
        Private rootFactories As Collection
        Private corrTrees As Collection
        Private allUnits As ArrayList
#End Region

    End Class

End Namespace
