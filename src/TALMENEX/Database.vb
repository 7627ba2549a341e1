Namespace TALMENEX
Public Class Database


    ''' <summary>
    ''' This function gets the table prefix and sets up the database object and table prefix.
    ''' </summary>
    ''' <param name="oDBConnection">Holds the Handle of DBConnection control to open the database</param>
    ''' <returns>sTblPrefix</returns>
    Public Shared Function SetTablePrefix(ByVal oDBConnection As DI5_DB.DataBase) As String
        Dim oDA_Queries As DI5_DAQuery.Queries
        Dim sTblPrefix As String = ""
        Try


            ' open database
            oDA_Queries = New DI5_DAQuery.Queries
            ' Returns the raw prefix without the trailing "_" that the other readers append. On
            ' failure the error is shown and "" is returned.
            sTblPrefix = oDBConnection.ExecuteScalar(oDA_Queries.Import_Prefix())

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Return sTblPrefix

    End Function

End Class
End Namespace
