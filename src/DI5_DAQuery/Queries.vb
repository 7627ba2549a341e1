Namespace Global.DI5_DAQuery
    ''' <summary>
    ''' The SQL, in Jet's dialect, that reads a database's prefix and languages and creates the
    ''' tables of the TALMENEX classes. Only table names go into the text, no values. The Boolean
    ''' and Integer arguments are always False and -1 from the callers; the SQL does not use them.
    ''' </summary>
    Public Class Queries

        ''' <summary>The database's table prefix with its "_", for example "UT_".</summary>
        Public Property TablePrefix As String = ""

        ''' <summary>The database's language code behind "_", for example "_en".</summary>
        Public Property Language As String = ""

        Public Function Import_Prefix() As String
            Return "SELECT DB_Prefix FROM DB_Available_Databases"
        End Function

        Public Function GetDefaultLanguages(ByVal sTblPrefix As String, ByVal bFlag As Boolean) As String
            Return "SELECT Language_Code FROM " & sTblPrefix & "Language"
        End Function

        Public Function CreateAssistantTbl(ByVal sTblName As String, ByVal bFlag As Boolean) As String
            Return CreateTable(sTblName, "Assistant_NId COUNTER PRIMARY KEY, Topic_NId LONG, Assistant_Text MEMO")
        End Function

        Public Function CreateAssistantEBookTbl(ByVal sTblName As String, ByVal bFlag As Boolean) As String
            Return CreateTable(sTblName, "EBook_NId COUNTER PRIMARY KEY, EBook_Name TEXT(255)")
        End Function

        Public Function CreateAssistantTopicTbl(ByVal sTblName As String, ByVal bFlag As Boolean) As String
            Return CreateTable(sTblName, "Topic_NId COUNTER PRIMARY KEY, Topic_Name TEXT(255)")
        End Function

        Public Function CreateIconsTbl(ByVal sTblPrefix As String, ByVal bFlag As Boolean) As String
            Return CreateTable(sTblPrefix & "Icons", "Icon_NId COUNTER PRIMARY KEY, Element_NId LONG, Icon LONGBINARY")
        End Function

        Public Function CreateNotesData(ByVal bFlag As Boolean, ByVal sTblPrefix As String, ByVal sLngCode As String, ByVal iOption As Integer) As String
            Return CreateTable(sTblPrefix & "Notes_Data", "Notes_Data_NId COUNTER PRIMARY KEY, Notes_NId LONG, Data_NId LONG")
        End Function

        Public Function CreateProfile(ByVal bFlag As Boolean, ByVal sTblPrefix As String, ByVal sLngCode As String, ByVal iOption As Integer) As String
            Return CreateTable(sTblPrefix & "Notes_Profile", "Profile_NId COUNTER PRIMARY KEY, Profile_Name TEXT(255)")
        End Function

        Public Function CreateNotes(ByVal bFlag As Boolean, ByVal sTblPrefix As String, ByVal sLngCode As String, ByVal iOption As Integer) As String
            Return CreateTable(sTblPrefix & "Notes_" & sLngCode, "Notes_NId COUNTER PRIMARY KEY, Classification_NId LONG, Notes MEMO")
        End Function

        Public Function CreateClassification(ByVal bFlag As Boolean, ByVal sTblPrefix As String, ByVal sLngCode As String, ByVal iOption As Integer) As String
            Return CreateTable(sTblPrefix & "Notes_Classification_" & sLngCode, "Classification_NId COUNTER PRIMARY KEY, Classification_Name TEXT(255)")
        End Function

        Private Function CreateTable(ByVal sTblName As String, ByVal sColumns As String) As String
            Return "CREATE TABLE " & sTblName & " (" & sColumns & ")"
        End Function

    End Class
End Namespace
