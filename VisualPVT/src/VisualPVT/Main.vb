' The main window hosts four tabbed correlation views (oil, gas, water and pipe) and sends toolbar
' actions to whichever one is active. On load it selects each tab in turn to reinitialize that
' view with its fluid key, then restores the last tab saved in configuration. Tab selection sets
' corrGui_ and _correlKey, which every toolbar handler reads. Both the tab index and the chosen
' language are written to configuration through the active view's app_.
Imports VisualPVTCore
Imports VisualPVTCore.Strings
Imports GeneralHelpers

Namespace VisualPVT
Public Class Main

    ''' <summary>
    ''' Active tab's view and its fluid key; both are set together only by m_SelectTab.
    ''' </summary>
    Private corrGui_ As CorrelationGui
    Private _correlKey As String
    Private _updater As New Updater

    Public Sub OnLoad() Handles MyBase.Load

        ' Read before the tab switches below, because each switch raises Selected, which
        ' overwrites LastTabViewIndex. The clamp keeps it in range, e.g. a saved 7 with four tabs
        ' gives 3.
        Dim iPage As Integer = CInt(Math.Max(0, Math.Min(Me.oilGui_.app_.GetConfigDef(Config.LastTabViewIndex, 0), Me.TabControl1.TabPages.Count - 1)))
        Me.TabControl1.SelectedIndex = 0
        Me.oilGui_.ReInit(PvtHelpers.OilFluid, True)
        Me.TabControl1.SelectedIndex = 1
        Me.gasGui_.ReInit(PvtHelpers.GasFluid, True)
        Me.TabControl1.SelectedIndex = 2
        Me.waterGui_.ReInit(PvtHelpers.WaterFluid, True)
        Me.TabControl1.SelectedIndex = 3
        Me.pipeGui_.ReInit(PvtHelpers.PipeFluid, True)
        Me.TabControl1.SelectedIndex = iPage
        m_SelectTab(iPage)

        _updater.Check(False)

    End Sub


    ''' <summary>
    ''' Index order must match the tab page order. An index outside 0 to 3 keeps the previous view
    ''' and key.
    ''' </summary>
    Private Sub m_SelectTab(ByVal iIndex As Integer)
        Select Case iIndex
            Case 0
                corrGui_ = Me.oilGui_
                _correlKey = PvtHelpers.OilFluid
            Case 1
                corrGui_ = Me.gasGui_
                _correlKey = PvtHelpers.GasFluid
            Case 2
                corrGui_ = Me.waterGui_
                _correlKey = PvtHelpers.WaterFluid
            Case 3
                corrGui_ = Me.pipeGui_
                _correlKey = PvtHelpers.PipeFluid
        End Select

        m_RefreshCorrInfo()
    End Sub

    Private Sub m_RefreshCorrInfo()
        ' Shows the correlation source directory for the active fluid key.
        statusLabel_.Text = corrGui_.app_.CorrSrcDir(_correlKey)
    End Sub

    Private Sub m_newCorrelation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCorr_.Click
        Dim corrEdit As New CorrelationEditor(corrGui_.app_, _correlKey, "")
        corrEdit.ShowDialog()
        ' The view is rebuilt only if the editor reports a save.
        If corrEdit.IsSaved() Then
            corrGui_.ReInit(_correlKey, False)
        End If
    End Sub

    Private Sub m_importCorrelation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportCorr_.Click
        Dim importWnd As New CorrelationImport(corrGui_.app_, _correlKey)
        importWnd.ShowDialog()
        ' The status label is refreshed too, since it shows CorrSrcDir for the key.
        If importWnd.IsDirty Then
            corrGui_.RefreshGUI()
            m_RefreshCorrInfo()
        End If
    End Sub

    Private Sub m_onUnits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnits_.Click
        Dim uw As New UnitsBook(corrGui_.app_)
        uw.ShowDialog()
    End Sub

    Private Sub m_onAbout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim about As New AboutBox(_updater)
        about.ShowDialog()
    End Sub

    Private Sub m_onTabControl1_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        m_SelectTab(e.TabPageIndex)
        ' Stored as text and read back as the clamped start tab at the next load.
        corrGui_.app_.SetConfig(Config.LastTabViewIndex, CStr(e.TabPageIndex))
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkUpdate_.Click
        ' The startup check passes False, this button passes True.
        _updater.Check(True)
    End Sub

    Private Sub m_onSiteLink(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles siteLink_.Click
        Process.Start("http://www.pvt-tools.example/software.htm")
    End Sub

    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy_.Click
        Process.Start("http://www.pvt-tools.example/buy.htm")
    End Sub

    Private Sub Main_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim about As New AboutBox(_updater)
            about.ShowDialog()
        End If
    End Sub

    Private Sub m_setEnglish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEng_.Click
        ' Only the other language's button stays enabled.
        btnEng_.Enabled = False
        btnRus_.Enabled = True
        m_saveLoc(Language.English)
    End Sub

    Private Sub m_setRussian(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRus_.Click
        btnEng_.Enabled = True
        btnRus_.Enabled = False
        m_saveLoc(Language.Russian)
    End Sub

    Private Sub m_saveLoc(ByVal sLoc As String)
        ' The language goes to the active view's configuration, followed by a notice.
        corrGui_.app_.SetConfig(Config.Language, sLoc)
        GeneralUtilities.ShowInfo(VisualPVTCore.UnitsConverter.Loc("Visual PVT", "Visual PVT"))
    End Sub

    Private Sub m_btnEditCorr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCorr_.Click
        corrGui_.ShowCorrEdit()
    End Sub
End Class
End Namespace
