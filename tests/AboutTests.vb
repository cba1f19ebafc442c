Imports MySql.Data.MySqlClient
Imports VisualPVTCore
Imports VisualPVT

Public Class AboutTests
    ''' <summary>
    ''' Read once from Global.My.Application; both the expected version label and the rows that the
    ''' update tests put in the records table are keyed by it.
    ''' </summary>
    Private Shared ReadOnly Version As String = Global.My.Application.Info.Version.ToString

    <Fact>
    Public Sub AboutShowsTheAssemblyInformationAndCopiesTheMachineCode()
        ' Dialogs is disposed at the end of each test. The tests read shown message texts from its
        ' Texts and receive shown forms through its Handler.
        Using dialogs As New Dialogs
            Dim about As New AboutBox(New Updater)
            about.Show()
            Assert.Equal("Version " & Version, about.LabelVersion.Text)
            Assert.Equal("Info: " & Global.My.Application.Info.Description, about.LabelInfo.Text)
            Assert.Equal(Global.My.Application.Info.Copyright, about.LabelCopyright.Text)
            Assert.Equal(PvtHelpers.GetMachineCode(), about.txtId_.Text)
            ' The pattern is the shape that KeyGenerator.Builder.Generate returns: five
            ' dash-separated groups of four upper-case hex digits.
            Assert.Matches("^([0-9A-F]{4}-){4}[0-9A-F]{4}$", about.txtId_.Text)
            about.btnCopy_.PerformClick()
            Assert.Equal(about.txtId_.Text, Clipboard.GetText())
        End Using
    End Sub

    Private Shared Function Execute(ByVal sql As String, ParamArray values() As Object) As Object
        Using db As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("Updater").ConnectionString)
            db.Open()
            Using command As New MySqlCommand(sql, db)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function Count() As Integer
        ' Sums the Count column over every row of this version, so several rows for one version
        ' add up.
        Return CInt(Execute("SELECT SUM(Count) FROM records WHERE Version = @p0", Version))
    End Function

    ''' <summary>Runs a check and waits until the check has been counted.</summary>
    Private Shared Sub Check(ByVal updater As Updater, ByVal allMessages As Boolean, ByVal counted As Integer)
        updater.Check(allMessages)
        ' Pump is given a condition on the database count, so the assertion runs only after the
        ' check has been counted.
        Dialogs.Pump(Function() Count() = counted)
        Assert.Equal(counted, Count())
    End Sub

    <Fact>
    Public Sub TheUpdateCheckShowsTheNotesOfAnotherVersionAndCountsEachCheck()
        ' Each run starts from a table that holds a single row for this version, with the notes
        ' "none".
        Execute("DELETE FROM records")
        Execute("INSERT INTO records (Version, Notes) VALUES (@p0, 'none')", Version)
        Dim notes As New List(Of String)
        Using dialogs As New Dialogs
            Try
                dialogs.Handler = Sub(f) notes.AddRange(CType(f, UpdateInfo).verInfo_.Items.Cast(Of String)())
                Dim updater As New Updater
                ' With allMessages True and no other version stored, one no-updates text is shown
                ' and the count reaches 1.
                Check(updater, True, 1)
                Assert.Equal({"Нових оновлень немає"}, dialogs.Texts)
                ' With allMessages False no new text appears, yet the check is still counted.
                Check(updater, False, 2)
                Assert.Single(dialogs.Texts)
                ' A higher version whose notes are split on "||" makes the check show UpdateInfo,
                ' and the handler collects its items.
                Execute("INSERT INTO records (Version, Notes) VALUES ('99.0.0.0', 'New plots||Faster solver')")
                Check(updater, False, 3)
                Assert.Equal({"New plots", "Faster solver"}, notes)
                Assert.Equal("Info 99.0.0.0", dialogs.Texts.Last())
                ' A lower version also counts as another version, so its notes are shown as well.
                Execute("INSERT INTO records (Version, Notes) VALUES ('0.1.0.0', 'Old')")
                Check(updater, True, 4)
                Assert.Equal("Old", notes.Last())
            Finally
                ' An empty table keeps the checks at the start of the other tests silent.
                Execute("DELETE FROM records")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnUnreachableUpdateServerIsReportedOnlyWhenAsked()
        ' A records table without the expected columns makes the update queries fail. The Finally
        ' block puts the original table back.
        Execute("DROP TABLE IF EXISTS records_away")
        Execute("CREATE TABLE records_away (Other INT)")
        Execute("RENAME TABLE records TO records_kept, records_away TO records")
        Try
            Using dialogs As New Dialogs
                Dim updater As New Updater
                updater.Check(False)
                ' The condition is never true, so Pump runs out its bound, which gives a silent
                ' check time to show anything.
                Dialogs.Pump(Function() False, 2)
                Assert.Empty(dialogs.Texts)
                updater.Check(True)
                Dialogs.Pump(Function() dialogs.Texts.Any)
                Assert.StartsWith("Ви в офлайні", dialogs.Texts.Single())
            End Using
        Finally
            Execute("DROP TABLE records")
            Execute("RENAME TABLE records_kept TO records")
        End Try
    End Sub

    <Fact>
    Public Sub WithoutTrialDaysTheStartShowsTheTrialEndInsteadOfTheMainWindow()
        ' LicenseManager returns one shared License, so changing ExpirationDays here changes what
        ' PvtHelpers sees.
        Dim licence = Licensing.LicenseManager.GetLicense()
        Assert.False(PvtHelpers.IsLicenseValid())
        Assert.Equal(licence.ExpirationDays - licence.GetUsedDays(), PvtHelpers.GetRemainingTrialDays())
        ' Setting ExpirationDays to the days already used leaves no trial days, so GetState
        ' reports Expired.
        licence.ExpirationDays = licence.GetUsedDays()
        Try
            Using dialogs As New Dialogs
                Dim shown As TrialEnd = Nothing
                Dim copied As String = Nothing
                dialogs.Handler = Sub(f)
                                      shown = TryCast(f, TrialEnd)
                                      shown.btnCopy_.PerformClick()
                                      copied = Clipboard.GetText()
                                  End Sub
                Dim start As New Global.My.MyApplication
                Dim e As New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({}))
                ' The startup handler is private, so CallPrivate invokes it by name with the
                ' sender and the event arguments.
                CallPrivate(start, "MyApplication_Startup", start, e)
                ' Cancel set to True stops the start, so the main window never opens.
                Assert.True(e.Cancel)
                Assert.Equal("The trial period is over.", shown.buyInfo_.Text)
                Assert.Equal(PvtHelpers.GetMachineCode(), copied)
            End Using
        Finally
            ' Restores the License default of 30 days so that later tests run inside the trial.
            licence.ExpirationDays = 30
        End Try
    End Sub
End Class
