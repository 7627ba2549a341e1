Namespace TALMENEX
Public Class clsTALMENEX

    ''' <summary>
    ''' Creates Assistant, Notes and Icons tables.
    ''' </summary>
    ''' <param name="oDBConnection">Holds the reference to the database object.</param>
    ''' <param name="oDA_Queries">Holds the reference to data access queries object.</param>
    Public Shared Sub CreateTables(ByVal oDBConnection As DI5_DB.DataBase, ByVal oDA_Queries As DI5_DAQuery.Queries)
        ' Each step checks for its own tables first, so a repeated call only adds what is missing.
        ' An exception escaping one step shows a message box and skips the later steps.
        Try
            clsAssistant.CreateAssistantTblsForAllLngs(oDBConnection, oDA_Queries)
            clsNotes.CreateNotesTblsForAllLngs(oDBConnection, oDA_Queries)
            clsIcons.CreateIconsTblsForAllLngs(oDBConnection, oDA_Queries)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
