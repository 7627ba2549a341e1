' Stand-in for DI5_DB, the maker's data-access library, which opens .mdb files through the Jet
' engine; neither can be had here. This replacement opens the named file as an SQLite database
' through Mono.Data.Sqlite and runs the given SQL for real. SQLite checks no password: the password
' is accepted and not checked.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Enum DBServerType As Integer
    JET = 0
End Enum

Public Class DataBase
    Implements IDisposable

    Private moConnection As SqliteConnection

    ''' <summary>
    ''' Opens the database file. A missing file is an error, as it is for Jet.
    ''' </summary>
    ''' <param name="sUser">Not used for a database file.</param>
    ''' <param name="sServer">Not used for a database file.</param>
    Public Sub New(ByVal eServerType As DBServerType, ByVal sFile As String, ByVal sPassword As String, ByVal sUser As String, ByVal sServer As String)
        Dim oBuilder As New SqliteConnectionStringBuilder
        ' Jet is given Windows paths, so "\" is read as this machine's folder separator.
        oBuilder.DataSource = sFile.Replace("\"c, IO.Path.DirectorySeparatorChar)
        oBuilder.FailIfMissing = True
        moConnection = New SqliteConnection(oBuilder.ToString)
        moConnection.Open()
    End Sub

    Public Function ExecuteScalar(ByVal sSql As String) As Object
        Using oCommand As SqliteCommand = NewCommand(sSql)
            Return oCommand.ExecuteScalar()
        End Using
    End Function

    Public Function ExecuteNonQuery(ByVal sSql As String) As Integer
        Using oCommand As SqliteCommand = NewCommand(sSql)
            Return oCommand.ExecuteNonQuery()
        End Using
    End Function

    Public Function ExtractDataView(ByVal sSql As String) As DataView
        Dim oTable As New DataTable
        Using oAdapter As New SqliteDataAdapter(NewCommand(sSql))
            oAdapter.Fill(oTable)
        End Using
        Return oTable.DefaultView
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        moConnection.Dispose()
    End Sub

    Private Function NewCommand(ByVal sSql As String) As SqliteCommand
        ' Jet accepts "Delete * from Table"; SQLite wants "Delete from Table".
        Return New SqliteCommand(Regex.Replace(sSql, "^\s*Delete\s+\*\s+from\b", "Delete from", RegexOptions.IgnoreCase), moConnection)
    End Function
End Class
