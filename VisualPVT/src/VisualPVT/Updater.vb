' Reads the newest release record from a MySQL database on a background STA thread and compares
' its version with the running assembly's. When they differ it shows the release notes in
' UpdateInfo, and when they match it may only report that there is no update. Connect opens the
' connection that the single shared command uses. check_ connects when needed, reads the record,
' then has IncreaseCounter add one to a usage count for the running version. showAllMessage is set
' by Check before the thread starts, and unless it is on, the check stays silent except when an
' update exists.
Imports MySql.Data.MySqlClient
Imports VisualPVTCore
Imports GeneralHelpers

Namespace VisualPVT
Public Class Updater

    ''' <summary>
    ''' Used only when the configuration has no "Updater" connection string.
    ''' </summary>
    Const DefaultConnection As String = "Server=www.update-server.example;Database=<database>;Uid=<db-user>;Pwd=<db-password>;"

    Private Connection As MySqlConnection
    ''' <summary>
    ''' The same command serves both the query and the counter update, and it has no connection
    ''' until Connect runs.
    ''' </summary>
    Private command As MySqlCommand = New MySqlCommand

    Private showAllMessage As Boolean

    ''' <summary>
    ''' The program's configuration file may name the update database under "Updater"; otherwise
    ''' the built-in server is used.
    ''' </summary>
    Public Sub Connect()
        Dim setting = System.Configuration.ConfigurationManager.ConnectionStrings("Updater")
        Connection = New MySqlConnection(If(setting Is Nothing, DefaultConnection, setting.ConnectionString))
        Connection.Open()
        command.Connection = Connection
    End Sub

    Public Sub Check(ByVal allMsgOn As Boolean)
        showAllMessage = allMsgOn
        Dim t As New System.Threading.Thread(AddressOf check_)
        ' The notes dialog is a form, which needs a single-threaded apartment.
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
    End Sub

    Private Sub check_()
        Try
            If Connection Is Nothing Then
                Connect()
            ElseIf Connection.State = ConnectionState.Closed Then
                Connect()
            End If
            ' The chosen row is the one with the highest ID, not the highest version.
            command.CommandText = "SELECT * FROM `records` WHERE ID = (SELECT MAX(ID)FROM `records`)"
            Dim dataReader As MySqlDataReader = command.ExecuteReader
            Dim dataLine As String = ""
            Dim verString As String = ""
            Try
                ' On an empty table the check ends with no message and no count, and Finally still
                ' closes the reader.
                If Not dataReader.Read Then Exit Sub
                ' Columns are read by position (index 2 is the version, index 3 the notes), so the
                ' table's column order matters.
                verString = Trim(CStr(dataReader.GetValue(2)))
                dataLine = Trim(CStr(dataReader.GetValue(3)))
            Finally
                ' The reader must be closed before IncreaseCounter runs another command on this
                ' connection.
                dataReader.Close()
            End Try

            Dim currentVer As String = My.Application.Info.Version.ToString
            ' This is a plain string comparison, so any difference, even an older server version,
            ' opens the notes.
            If verString = currentVer Then
                If showAllMessage Then
                    GeneralUtilities.ShowInfo(UnitsConverter.Loc("No update" _
                               , "Нових оновлень немає" _
                               ))
                End If
            Else
                ' The notes are split on "||", so "Fix A||Fix B" becomes two list rows.
                Dim uif As New UpdateInfo(verString, Split(dataLine, "||"))
                ' The background thread waits here until the dialog closes, and only then does the
                ' counter update run.
                uif.ShowDialog()
            End If
            IncreaseCounter()
        Catch ex As Exception
            If showAllMessage Then
                GeneralUtilities.ShowError(UnitsConverter.Loc("You are offline -sm- Error accured while update check" _
                           , "Ви в офлайні -sm- В процесі перевірки оновлень сталася помилка:"))
            End If
        End Try
    End Sub

    Private Sub IncreaseCounter()
        Try
            command.CommandText = "UPDATE records " _
                                     + "SET Count=Count+1 WHERE Version=@version"
            ' Clearing first stops repeated checks from adding a second @version parameter.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@version", My.Application.Info.Version.ToString)
            ' Any failure is swallowed, so counting never shows an error.
            command.ExecuteNonQuery()
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
