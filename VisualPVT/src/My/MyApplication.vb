Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Applies the stored language and the default units, then checks the licence: with no
        ''' licence and no trial days left the trial end screen shows and no main window opens.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            VisualPVTCore.UnitsConverter.lng_ = New Global.VisualPVT.Controller().GetConfigDef(VisualPVTCore.Config.Language, VisualPVTCore.UnitsConverter.lng_)
            VisualPVTCore.UnitsConverter.RestoreDefaultUnits()
            If Not PvtHelpers.IsLicenseValid() AndAlso PvtHelpers.GetRemainingTrialDays() <= 0 Then
                Global.VisualPVT.TrialEnd.ShowMessage(VisualPVTCore.UnitsConverter.Loc("Пробный период закончился.", "The trial period is over."))
                e.Cancel = True
            End If
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.Main
        End Sub

    End Class

End Namespace
