Imports System.IO
Imports DI5_DB
Imports DI5_SelectionList

Public Class TalmenexTests
    Inherits Host

    ''' <summary>
    ''' The 13 tables for prefix UT_ and languages en and fr: five per language plus three shared
    ''' ones.
    ''' </summary>
    Private Shared ReadOnly TalmenexTables() As String = {
        "UT_Assistant_en", "UT_Assistant_eBook_en", "UT_Assistant_Topic_en", "UT_Notes_en", "UT_Notes_Classification_en",
        "UT_Assistant_fr", "UT_Assistant_eBook_fr", "UT_Assistant_Topic_fr", "UT_Notes_fr", "UT_Notes_Classification_fr",
        "UT_Notes_Data", "UT_Notes_Profile", "UT_Icons"}

    ''' <summary>
    ''' The extension decides which files are listed, and so which ones add-all hands to the
    ''' control.
    ''' </summary>
    Private Sub AddAll(ByVal sExtension As String)
        List.diprop_Extension = sExtension
        List.diprop_SetTextFormat = "mdb"
        List.diprop_MultiSelect = True
        List.diprop_Address = Folder
        ' The gradient button inherits Button, so this lookup finds it as a plain Button.
        Child(Of Button)("btnTrSelAll").PerformClick()
    End Sub

    <Fact>
    Public Sub AddingADatabaseCreatesItsTablesOnce()
        Dim sFile As String = MakeDatabase("base.mdb")
        AddAll(".mdb")
        Dim sMade() As String = Tables(sFile)
        ' 13 new tables plus the two sample.sql made, DB_Available_Databases and UT_Language, give
        ' 15.
        Assert.Equal(TalmenexTables.Length + 2, sMade.Length)
        Assert.Empty(TalmenexTables.Except(sMade))

        Child(Of Button)("btnselremoveall").PerformClick()
        AddAll(".mdb")
        ' A second add leaves the table list unchanged: nothing is made twice and nothing is lost.
        Assert.Equal(sMade, Tables(sFile))
        Assert.Equal(1, Sel.Items.Count)

        ' A table lost to an earlier failure, and a new language, are made on the next add.
        Using oDB As New DataBase(DBServerType.JET, sFile, "", "", "")
            ' Both statements run in one ExecuteNonQuery call.
            oDB.ExecuteNonQuery("DROP TABLE UT_Notes_Profile; INSERT INTO UT_Language (Language_Code) VALUES ('de')")
        End Using
        Child(Of Button)("btnselremoveall").PerformClick()
        AddAll(".mdb")
        ' One drop leaves 14 tables; UT_Notes_Profile comes back and five "de" tables are made, so
        ' 14 + 1 + 5 = 20, which is sMade.Length + 5.
        Assert.Equal(sMade.Length + 5, Tables(sFile).Length)
        Assert.Empty({"UT_Notes_Profile", "UT_Notes_de", "UT_Notes_Classification_de", "UT_Assistant_de", "UT_Assistant_eBook_de", "UT_Assistant_Topic_de"}.Except(Tables(sFile)))
    End Sub

    <Fact>
    Public Sub OtherFilesAreSkipped()
        ' A .mdb that is not such a database is left as it is.
        File.WriteAllText(Path.Combine(Folder, "plain.mdb"), "not a database")
        AddAll(".mdb")
        Assert.Equal("plain.mdb", Texts(Sel))
        ' The file is still listed and added, but its contents are expected unchanged.
        Assert.Equal("not a database", File.ReadAllText(Path.Combine(Folder, "plain.mdb")))

        ' With another extension the file is never opened.
        Dim sFile As String = MakeDatabase("base.db")
        AddAll(".db")
        ' Only the two sample tables remain; a .db file gets no tables made.
        Assert.Equal({"DB_Available_Databases", "UT_Language"}, Tables(sFile))
    End Sub

    <Fact>
    Public Sub ProbesTellWhetherTheTablesExist()
        Dim sFile As String = MakeDatabase("base.mdb")
        Dim Probe = Function()
                        Using oDB As New DataBase(DBServerType.JET, sFile, "", "", "")
                            ' IsAssistantTblExists takes no prefix; the icon and notes probes are
                            ' given "UT_".
                            Return {TALMENEX.clsAssistant.IsAssistantTblExists(oDB), TALMENEX.clsIcons.IsIconsTblExists("UT_", oDB), TALMENEX.clsNotes.IsNotesDataTblExists("UT_", oDB)}
                        End Using
                    End Function
        Assert.Equal({False, False, False}, Probe())
        AddAll(".mdb")
        ' All three probes turn True once the database is added.
        Assert.Equal({True, True, True}, Probe())
    End Sub

    <Fact>
    Public Sub ClearNotesEmptiesTheNotesTables()
        Dim sFile As String = MakeDatabase("base.mdb")
        AddAll(".mdb")
        Dim sNotes() As String = {"UT_Notes_Profile", "UT_Notes_Data", "UT_Notes_en", "UT_Notes_fr", "UT_Notes_Classification_en", "UT_Notes_Classification_fr"}
        Using oDB As New DataBase(DBServerType.JET, sFile, "", "", "")
            For Each sTable As String In sNotes.Concat({"UT_Icons"})
                ' One row goes into each notes table and into UT_Icons so the clearing can be
                ' seen.
                oDB.ExecuteNonQuery("INSERT INTO " & sTable & " DEFAULT VALUES")
            Next

            TALMENEX.clsNotes.ClearNotesTbls(oDB, New DI5_DAQuery.Queries)

            Assert.All(sNotes, Sub(t) Assert.Equal(0L, oDB.ExecuteScalar("SELECT count(*) FROM " & t)))
            ' SQLite returns count(*) as a Long, hence 0L and 1L; UT_Icons keeps its row, so only
            ' the six notes tables are expected to be emptied.
            Assert.Equal(1L, oDB.ExecuteScalar("SELECT count(*) FROM UT_Icons"))
        End Using
    End Sub

End Class
