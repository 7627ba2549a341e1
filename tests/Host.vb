Imports System.IO
Imports System.Reflection
Imports DI5_SelectionList

' Mono's Windows Forms wants one thread.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Hosts a DI5_SelectionList on a shown form, as a program does, and makes the folders and
''' database files that the tests list.
''' </summary>
Public MustInherit Class Host
    Implements IDisposable

    ''' <summary>
    ''' The form is shown in the constructor, after the list is added, so each test starts with the
    ''' list hosted on a visible form, as ExampleForm has it once Shown fires.
    ''' </summary>
    Protected ReadOnly Form As New Form
    Protected ReadOnly List As New DI5_SelectionList.DI5_SelectionList
    ''' <summary>
    ''' Each test gets its own random folder under the temp path, because xUnit builds a new
    ''' instance per test; Dispose deletes it with everything made in it.
    ''' </summary>
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Form.Controls.Add(List)
        Form.Show()
    End Sub

    ''' <summary>
    ''' Find searches the whole tree below the list and matches Name regardless of case; a name that
    ''' matches nothing makes the (0) index throw, and a control of another type fails the cast to
    ''' T.
    ''' </summary>
    Protected Function Child(Of T As Control)(ByVal sName As String) As T
        Return List.Controls.Find(sName, True)(0)
    End Function

    Protected ReadOnly Property Avl As RTLListView
        Get
            Return Child(Of RTLListView)("lstAvl")
        End Get
    End Property

    Protected ReadOnly Property Sel As RTLListView
        Get
            Return Child(Of RTLListView)("lstSel")
        End Get
    End Property

    ''' <summary>
    ''' Joins the row texts in their shown order, for example "a.mdb,b.mdb"; an empty list gives "".
    ''' </summary>
    Protected Function Texts(ByVal oList As ListView) As String
        Return String.Join(",", oList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Function

    ''' <summary>Calls a control's protected On… method, as the user's mouse would.</summary>
    Protected Sub Raise(ByVal oControl As Control, ByVal sMethod As String, ByVal oArgs As EventArgs)
        ' GetMethod with NonPublic finds the protected On… method inherited from the base control,
        ' so the event runs through the control's own handling without a real mouse.
        oControl.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oControl, {oArgs})
    End Sub

    ''' <summary>
    ''' This replaces the highlight rather than adding to it: each available row is selected only if
    ''' its text is among sTexts, compared with case.
    ''' </summary>
    Protected Sub Highlight(ByVal ParamArray sTexts() As String)
        For Each oItem As ListViewItem In Avl.Items
            oItem.Selected = sTexts.Contains(oItem.Text)
        Next
    End Sub

    Protected Function MakeFiles(ByVal ParamArray sNames() As String) As String
        For Each sName As String In sNames
            ' Files are empty; only their names matter to the listing.
            File.WriteAllText(Path.Combine(Folder, sName), "")
        Next
        ' Returning the folder lets a test make the files and set diprop_Address in one line.
        Return Folder
    End Function

    ''' <summary>Makes a database of the sample layout: prefix UT, languages en and fr.</summary>
    Protected Function MakeDatabase(ByVal sName As String) As String
        Dim sFile As String = Path.Combine(Folder, sName)
        ' DataBase opens with FailIfMissing, so the file must exist first; a zero-length file
        ' opens as an empty SQLite database.
        File.WriteAllBytes(sFile, New Byte() {})
        Using oDB As New DI5_DB.DataBase(DI5_DB.DBServerType.JET, sFile, "", "", "")
            oDB.ExecuteNonQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.sql")))
        End Using
        Return sFile
    End Function

    Protected Function Tables(ByVal sFile As String) As String()
        Using oDB As New DI5_DB.DataBase(DI5_DB.DBServerType.JET, sFile, "", "", "")
            ' ToArray runs inside the Using, so the names are read before the connection is
            ' disposed.
            Return oDB.ExtractDataView("SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY name").Cast(Of DataRowView).Select(Function(r) r("name").ToString).ToArray
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
