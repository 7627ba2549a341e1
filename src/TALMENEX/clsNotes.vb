Namespace TALMENEX
Public Class clsNotes
    ''' <summary>
    ''' Checks if 'Notes_Data' table is created by using the 'sTblPrefix' to create the table name
    ''' </summary>
    ''' <param name="sTblPrefix">Holds table prefix</param>
    ''' <returns>True, if the table is created else False</returns>
    Public Shared Function IsNotesDataTblExists(ByVal sTblPrefix As String, ByVal oDBConnection As DI5_DB.DataBase) As Boolean
        Dim bIsExists As Boolean = False
        ' The 1=2 filter matches no rows, so the query only tests that the table name resolves. A
        ' missing table raises an error, which becomes False below.
        Dim sQuery As String = "Select count(*) from " & sTblPrefix & "Notes_Data where 1=2"
        Try
            ' test the table is created
            If IsNothing(oDBConnection.ExecuteScalar(sQuery)) = False Then
                bIsExists = True
            End If
        Catch ex As Exception
            ' Any failure, including a connection error, reports the table as absent.
            bIsExists = False
        End Try

        Return bIsExists
    End Function

    ''' <summary>
    ''' Creates the Notes tables specific for all the languages.
    ''' </summary>
    ''' <param name="oDBConnection">Holds the reference to the database object.</param>
    ''' <param name="oDA_Queries">Holds the reference to data access queries object.</param>
    Public Shared Sub CreateNotesTblsForAllLngs(ByVal oDBConnection As DI5_DB.DataBase, ByVal oDA_Queries As DI5_DAQuery.Queries)
        Dim oDT_LngList As DataView = Nothing
        Dim sLngCode As String = ""
        Dim sTblPrefix As String = oDA_Queries.TablePrefix
        ' Drops the first character of Language. This runs outside the Try, so an empty or Nothing
        ' Language throws to the caller.
        Dim sDefaultLng As String = oDA_Queries.Language.Substring(1)
        ' Each table is probed on its own, so a later run, after a failed one or a new language,
        ' creates the tables that are missing.
        Try
            ' creates Notes Data table
            If IsNotesDataTblExists(sTblPrefix, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateNotesData(False, sTblPrefix, sDefaultLng, -1))
            ' creates Notes Profile table
            If Database.IsTblExists(sTblPrefix & "Notes_Profile", oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateProfile(False, sTblPrefix, sDefaultLng, -1))

            ' creates notes and notes classification table for all the languages
            oDT_LngList = oDBConnection.ExtractDataView(oDA_Queries.GetDefaultLanguages(sTblPrefix, False))
            Dim oDR_Lng As DataRowView
            ' A failing CREATE ends the loop. Remaining languages are skipped, and tables
            ' already created stay.
            For Each oDR_Lng In oDT_LngList
                sLngCode = oDR_Lng.Item("Language_Code").ToString
                ' creates notes table for each language
                If Database.IsTblExists(sTblPrefix & "Notes_" & sLngCode, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateNotes(False, sTblPrefix, sLngCode, -1))

                ' creates classification table for each language
                If Database.IsTblExists(sTblPrefix & "Notes_Classification_" & sLngCode, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateClassification(False, sTblPrefix, sLngCode, -1))
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not IsNothing(oDT_LngList) Then
                oDT_LngList.Dispose()
                oDT_LngList = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clears all data at table prefix level in Notes, Notes_Profile, Notes_Data and Notes_Classification tables for all languages
    ''' </summary>
    ''' <param name="oDBConnection">Data handle of database file</param>
    ''' <param name="oDA_Queries">Holds the reference to data access queries object.</param>
    Public Shared Sub ClearNotesTbls(ByRef oDBConnection As DI5_DB.DataBase, ByRef oDA_Queries As DI5_DAQuery.Queries)
        Dim sTblName As String = ""
        Dim sTblPrefix As String = ""
        Try
            ' The prefix is read from the database with "_" appended, whereas the create methods
            ' use oDA_Queries.TablePrefix. Both must name the same tables.
            sTblPrefix = oDBConnection.ExecuteScalar(oDA_Queries.Import_Prefix()) & "_"
            ' Each table is cleared on its own, so a failure on Notes_Profile leaves Notes_Data
            ' to be cleared.
            Try
                'Clear Notes profile tbl
                sTblName = sTblPrefix & "Notes_Profile"
                oDBConnection.ExecuteNonQuery("Delete * from " & sTblName)
            Catch ex As Exception

            End Try
            Try
                'Clear Annotation tbl
                sTblName = sTblPrefix & "Notes_Data"
                oDBConnection.ExecuteNonQuery("Delete * from " & sTblName)
            Catch ex As Exception

            End Try
            'Clear Annotation for each language
            Dim oDT_LngList As DataView = oDBConnection.ExtractDataView(oDA_Queries.GetDefaultLanguages(sTblPrefix, False))
            Dim oDR_Lng As DataRowView
            For Each oDR_Lng In oDT_LngList
                ' The try is per table, so a missing table affects only that table.
                Try

                    sTblName = sTblPrefix & "Notes_" & oDR_Lng.Item("Language_Code").ToString
                    oDBConnection.ExecuteNonQuery("Delete * from " & sTblName)
                Catch ex As Exception

                End Try
                Try

                    sTblName = sTblPrefix & "Notes_Classification_" & oDR_Lng.Item("Language_Code").ToString
                    oDBConnection.ExecuteNonQuery("Delete * from " & sTblName)

                Catch ex As Exception

                End Try


            Next

        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
