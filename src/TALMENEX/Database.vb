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

    ''' <summary>
    ''' Checks if the table 'sTblName' is created
    ''' </summary>
    ''' <param name="sTblName">Holds the table name</param>
    ''' <returns>True, if the table is created else False</returns>
    Public Shared Function IsTblExists(ByVal sTblName As String, ByVal oDBConnection As DI5_DB.DataBase) As Boolean
        Try
            ' The 1=2 filter matches no rows; only a missing table makes the query throw.
            Return Not IsNothing(oDBConnection.ExecuteScalar("Select count(*) from " & sTblName & " where 1=2"))
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
