Namespace TALMENEX
Public Class clsAssistant
    ''' <summary>
    ''' Checks if 'Assistant' table is created by using the 'sTblName' to create the table name
    ''' </summary>
    ''' <returns>True, if the table is created else False</returns>
    Public Shared Function IsAssistantTblExists(ByVal oDBConnection As DI5_DB.DataBase) As Boolean
        Dim oDT_LngList As DataView = Nothing
        Dim sTblPrefix As String = ""
        Dim sTblName As String = ""

        Try

            Dim oDA_Queries As DI5_DAQuery.Queries = New DI5_DAQuery.Queries

            ' A new Queries object is built here and the prefix comes from the database plus "_".
            sTblPrefix = oDBConnection.ExecuteScalar(oDA_Queries.Import_Prefix()) & "_"

            ' Probes only the Assistant table of the first language row, so the other languages
            ' are assumed to match it.
            oDT_LngList = oDBConnection.ExtractDataView(oDA_Queries.GetDefaultLanguages(sTblPrefix, False))
            ' With no language rows the result is False, yet the create loop then has nothing to
            ' create.
            If oDT_LngList.Count > 0 Then

                sTblName = sTblPrefix & "Assistant_" & oDT_LngList.Item(0)("Language_Code").ToString
                Try
                    ' WHERE 1=1 counts every row, but existence depends only on the query not
                    ' throwing.
                    If Not oDBConnection.ExecuteScalar("SELECT count(*) FROM " & sTblName & " WHERE 1=1") Is Nothing Then
                        Return True
                    End If
                Catch ex As Exception
                    Return False
                End Try

            End If
        Catch ex As Exception
            Return False
        Finally
            If Not IsNothing(oDT_LngList) Then
                oDT_LngList.Dispose()
                oDT_LngList = Nothing
            End If
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Creates the Assistant, Assistant_eBooks and Assistant_Topic tables specific for all the languages.
    ''' </summary>
    ''' <param name="oDBConnection">Holds the reference to the database object.</param>
    ''' <param name="oDA_Queries">Holds the reference to data access queries object.</param>
    Public Shared Sub CreateAssistantTblsForAllLngs(ByVal oDBConnection As DI5_DB.DataBase, ByVal oDA_Queries As DI5_DAQuery.Queries)
        Dim oDT_LngList As DataView = Nothing
        Dim sLngCode As String = ""
        Dim sAssistant As String = ""
        Dim sAssistantEBook As String = ""
        Dim sAssistantTopic As String = ""
        Dim sTblPrefix As String = oDA_Queries.TablePrefix
        ' Each table is probed on its own, so a later run, after a failed one or a new language,
        ' creates the tables that are missing.
        Try
            ' creates Assistant tables for all the languages
            oDT_LngList = oDBConnection.ExtractDataView(oDA_Queries.GetDefaultLanguages(sTblPrefix, False))
            Dim oDR_Lng As DataRowView
            For Each oDR_Lng In oDT_LngList
                ' Example: prefix "P_" and code "EN" give P_Assistant_EN, P_Assistant_eBook_EN
                ' and P_Assistant_Topic_EN.
                sLngCode = "_" + oDR_Lng.Item("Language_Code").ToString
                sAssistant = sTblPrefix + "Assistant" + sLngCode
                sAssistantEBook = sTblPrefix + "Assistant_eBook" + sLngCode
                sAssistantTopic = sTblPrefix + "Assistant_Topic" + sLngCode

                'Create assistant eBook tbl in the sub tbl name
                If Database.IsTblExists(sAssistantEBook, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateAssistantEBookTbl(sAssistantEBook, False))
                'Create assistant tbl in the sub tbl name
                If Database.IsTblExists(sAssistant, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateAssistantTbl(sAssistant, False))
                'Create assistant Topic tbl in the sub tbl name
                If Database.IsTblExists(sAssistantTopic, oDBConnection) = False Then oDBConnection.ExecuteNonQuery(oDA_Queries.CreateAssistantTopicTbl(sAssistantTopic, False))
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

End Class
End Namespace
