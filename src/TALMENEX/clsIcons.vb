Namespace TALMENEX
Public Class clsIcons

    ''' <summary>
    ''' Checks if 'Icons' table is created by using the 'sTblPrefix' to create the table name
    ''' </summary>
    ''' <param name="sTblPrefix">Holds table prefix</param>
    ''' <returns>True, if the table is created else False</returns>
    Public Shared Function IsIconsTblExists(ByVal sTblPrefix As String, ByVal oDBConnection As DI5_DB.DataBase) As Boolean
        Dim bIsExists As Boolean = False
        ' A single Icons table per prefix, not per language. The 1=2 filter returns no rows, and
        ' only a missing table makes the query throw.
        Dim sQuery As String = "Select count(*) from " & sTblPrefix & "Icons where 1=2"
        Try
            ' execute the query for existance of table
            If IsNothing(oDBConnection.ExecuteScalar(sQuery)) = False Then
                bIsExists = True
            End If
        Catch ex As Exception
            bIsExists = False
        End Try

        Return bIsExists
    End Function
    ''' <summary>
    ''' Creates the Icons table.
    ''' </summary>
    ''' <param name="oDBConnection">Holds the reference to the database object.</param>
    ''' <param name="oDA_Queries">Holds the reference to data access queries object.</param>
    Public Shared Sub CreateIconsTblsForAllLngs(ByVal oDBConnection As DI5_DB.DataBase, ByVal oDA_Queries As DI5_DAQuery.Queries)
        Dim sTblPrefix As String = oDA_Queries.TablePrefix
        ' Any probe error, not just a missing table, leads to a CREATE attempt. If that attempt
        ' fails, its error is shown and not rethrown.
        If IsIconsTblExists(sTblPrefix, oDBConnection) = False Then
            Try
                'Create Icons tbl
                oDBConnection.ExecuteNonQuery(oDA_Queries.CreateIconsTbl(sTblPrefix, False))
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub
End Class
End Namespace
