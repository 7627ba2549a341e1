' Implements a two-list picker control: an Available list filled either from one folder's files of
' a given extension or from a Hashtable, and a Selected list the user fills by double-click,
' buttons or drag-drop. Setter properties fill lstAvl after SetLists clears the lists. Every add
' or remove path ends in SetCount, which rewrites both header labels with their item counts. The
' bisHashTable flag is set apart from the Hashtable itself and decides how AddToSel copies rows
' and what diprop_GetSelectedItems returns. Adding a .mdb or .tpl file can also open it as a JET
' database and create TALMENEX tables in it.
Imports System.Drawing.Drawing2D
Imports DI5_DB
Imports DI5_DAQuery
Imports DI5_XPControls.Forms.Controls
Imports System.Runtime.InteropServices


Public Class DI5_SelectionList

    ''' <summary>
    ''' When True, AddToSel (non-hashtable mode) runs CreateTblsForTALMENEX on each newly added .mdb
    ''' or .tpl file.
    ''' </summary>
    Dim mbCreateTALMENEXTbls As Boolean = True
    ''' <summary>
    ''' Declared without a type, so it holds an Object; AddToSel compares it to False to decide
    ''' whether lstSel is cleared before each add.
    ''' </summary>
    Dim m_multiRows = False
    ''' <summary>
    ''' Switches AddToSel and diprop_GetSelectedItems between file mode (Text based) and hashtable
    ''' mode (Tag keys); it is not set by diprop_HashTableName.
    ''' </summary>
    Dim bisHashTable As Boolean = False
    Dim moGradColor_bg As Color
    Dim moGradColor_1 As Color
    Dim moGradColor_2 As Color
    'Multi Language
    Const ConstLanguage As String = "{{~}}"
    Dim mArrLang() As String
    ''' <summary>
    ''' Compared case-insensitively with FileInfo.Extension, which includes the dot, so the value
    ''' needs the dot too, e.g. ".mdb".
    ''' </summary>
    Dim m_ext As String = ".mdb"
    ''' <summary>
    ''' Read by diprop_Address, so it must be set before the folder is assigned to affect which
    ''' files are listed.
    ''' </summary>
    Dim msTextFormat As String = ""
    ''' <summary>
    ''' Stored by diprop_Address even when the folder does not exist; AddToSel joins it with the
    ''' item text to build the database path.
    ''' </summary>
    Dim msFolder As String = ""
    Dim msAvlCap As String = "Available"
    Dim msSelCap As String = "Selected"
    Dim msFiles As String = "Files"
    Dim msTipSelAvl As String = ""
    Dim msTipSelAllAvl As String = ""
    Dim msTipRemSel As String = ""
    Dim msTipRemAll As String = ""
    Dim moFont As Font
    Dim mbRTL As Boolean = False
    ''' <summary>
    ''' When False, SetLists leaves lstSel's items and column untouched, so selections survive a new
    ''' address or hashtable.
    ''' </summary>
    Dim mClearList As Boolean = True
    Dim mHashTable As New Hashtable

    ' This structure contains information about the lvitem for column
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure LVCOLUMN
        Dim mask As Integer
        Dim fmt As Integer
        Dim cx As Integer
        Dim pszText As IntPtr
        Dim cchTextMax As Integer
        Dim iSubItem As Integer
        Dim iImage As Integer
        Dim iOrder As Integer
    End Structure

    ''' <summary>
    ''' Chooses which caption or tooltip field dimet_SetCaptions overwrites.
    ''' </summary>
    Public Enum DI5_SelListCaptionFor As Integer
        AVL = 1
        SEL = 2
        FILE = 3
        TSELAVL = 4
        TSELALLAVL = 5
        TREMSEL = 6
        TREMALLSEL = 7
    End Enum
    ''' <summary>
    ''' Chooses the colour or gradient that SetControlGradientEffect applies.
    ''' </summary>
    Public Enum GRAD_EffectFor As Integer
        BACKGROUND = 1
        BOTTOM_LINE1 = 2
        BOTTOM_LINE2 = 3
        BARS = 4
        TOOLBAR = 5
    End Enum
    ''' <summary>
    ''' Raised at the end of every AddToSel call, so buttons and drag-drop fire it as well as a
    ''' double-click.
    ''' </summary>
    Public Event DoubleClickAVL()
    Public Event DoubleClickSEL()
    ''' <summary>
    ''' Carries the Text of the first selected Available item, and only when something is selected.
    ''' </summary>
    Public Event ClickAVL(ByVal selValue As String)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
   
    ''' <summary>
    ''' Only read when items are added, so changing it affects later adds only.
    ''' </summary>
    Public WriteOnly Property diprop_CreateTALMENEXTables() As Boolean
        Set(ByVal Value As Boolean)
            mbCreateTALMENEXTbls = Value
        End Set
    End Property
    Public WriteOnly Property diprop_ShowBtnSelRemoveHighlighted() As Boolean
        Set(ByVal Value As Boolean)
            btnSelRemoveHighlighted.Visible = Value
        End Set
    End Property
    Public WriteOnly Property diprop_ShowBtnAvlSelHighlighted() As Boolean
        Set(ByVal Value As Boolean)
            btnAvlSelHighlighted.Visible = Value
        End Set
    End Property
    Public WriteOnly Property diprop_EnableDisableDragDrop() As Boolean
        Set(ByVal Value As Boolean)
            lstSel.AllowDrop = Value
        End Set
    End Property
    Public WriteOnly Property diprop_SetTextFormat() As String
        Set(ByVal Value As String)
            msTextFormat = Value
        End Set
    End Property
    ''' <summary>
    ''' SetCount runs even for False, so assigning False just refreshes the header counts.
    ''' </summary>
    Public WriteOnly Property diprop_ClearSelectedItems() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                lstSel.Items.Clear()
            End If
            SetCount()
        End Set
    End Property
    Public WriteOnly Property diprop_RTL() As Boolean
        Set(ByVal Value As Boolean)
            ' The images are flipped only when the direction changes, so True then False restores
            ' the original arrows.
            Dim bFlip As Boolean = (mbRTL <> Value)
            ' mbRTL must be updated before set_RTL, which reads the field rather than a parameter.
            mbRTL = Value
            set_RTL(Me)
            Splitter1.Mirrored = mbRTL
            If bFlip Then
                Me.btnTrSelAll.Image.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                Me.btnAvlSelHighlighted.Image.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                Me.btnSelRemoveHighlighted.Image.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                Me.btnselremoveall.Image.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
            End If
        End Set
    End Property

#Region "properties"

    ''' <summary>
    ''' In file mode each row is its Text plus each further subitem after "{}", rows joined by
    ''' "{[~]}"; rows "a.mdb" and "b.mdb" give "a.mdb{[~]}b.mdb".
    ''' </summary>
    Public ReadOnly Property diprop_GetSelectedItems() As String
        Get
            Dim i, j As Integer
            Dim lst As ListViewItem
            Dim slistField As String
            Dim sListItem As String = ""
            slistField = ""
            If Not bisHashTable Then
                For i = 0 To lstSel.Items.Count - 1
                    lst = lstSel.Items(i)
                    If (sListItem.Length > 0) Then
                        sListItem = sListItem & "{[~]}"
                    End If
                    slistField = lst.Text
                    For j = 1 To lst.SubItems.Count - 1
                        slistField = slistField & "{}" & lst.SubItems(j).Text
                    Next
                    sListItem = sListItem & slistField
                Next
            Else
                ' In hashtable mode the rows give their Tag keys, so keys "3" and "7" come back as
                ' "3{[~]}7".
                For i = 0 To lstSel.Items.Count - 1
                    lst = lstSel.Items(i)
                    If (sListItem.Length > 0) Then
                        sListItem = sListItem & "{[~]}"
                    End If
                    slistField = lst.Tag
                    sListItem = sListItem & slistField
                Next
            End If

            Return sListItem
        End Get
    End Property
    Public WriteOnly Property diprop_Extension() As String
        Set(ByVal Value As String)
            m_ext = Value
        End Set
    End Property

    Private _FileFilter As String = ""
    Public Property diprop_FileFilter() As String
        Get
            Return _FileFilter
        End Get
        Set(ByVal Value As String)
            _FileFilter = Value
        End Set
    End Property

    Public WriteOnly Property diprop_Address() As String
        Set(ByVal Value As String)

            ' Stays Nothing when no filter is set, which the loop below uses to skip the exclusion
            ' test.
            Dim sExcludedNames() As String

            If _FileFilter.Length > 0 Then
                ' Entries are only lowercased and split, so each must match a whole file name
                ' exactly, including any spaces around the commas.
                sExcludedNames = _FileFilter.ToLower.Split(",")
            End If

            Dim dir As IO.DirectoryInfo
            Dim item As ListViewItem
            Dim fi As IO.FileInfo

            msFolder = Value

            ' An empty address clears the lists and shows the bare captions without counts.
            If Value.Length > 0 Then

                dir = New IO.DirectoryInfo(Value)
               
                If dir.Exists Then

                    ' Clears lstAvl, and lstSel when mClearList is set, before the folder is
                    ' rescanned, so repeated assignments do not accumulate rows.
                    SetLists()
                   
                    ' Only files directly in the folder are scanned; subfolders are not searched.
                    For Each fi In dir.GetFiles()
                        If fi.Extension.ToLower = m_ext.ToLower Then
                            If Not IsNothing(sExcludedNames) Then
                                If Array.IndexOf(sExcludedNames, fi.Name.ToLower) >= 0 Then
                                    Continue For
                                End If
                            End If
                            ' Files added with a text format keep their full path in Tag; files
                            ' added without one get only a name, so diprop_GetFilenameWithPath has
                            ' no path for them.
                            If msTextFormat.Length <> 0 Then

                                ' Format "mdb" accepts every file of the extension; otherwise the
                                ' name must start with the format, e.g. format "ab" takes
                                ' "AB_1.mdb" but skips "cd.mdb"; format "xml" accepts every
                                ' remaining file.
                                If msTextFormat.ToLower = "mdb" Then

                                    item = New ListViewItem
                                    item.Text = fi.Name
                                    item.Tag = fi.FullName
                                    lstAvl.Items.Add(item)

                                ElseIf fi.Name.ToLower.IndexOf(msTextFormat.ToLower()) = 0 Then

                                    item = New ListViewItem
                                    item.Text = fi.Name
                                    item.Tag = fi.FullName
                                    lstAvl.Items.Add(item)

                                ElseIf msTextFormat.ToLower() = "xml" Then

                                    item = New ListViewItem
                                    item.Text = fi.Name
                                    item.Tag = fi.FullName
                                    lstAvl.Items.Add(item)

                                End If

                            Else
                                lstAvl.Items.Add(fi.Name)
                            End If
                        End If
                    Next

                    SetCount()
                    fi = Nothing
                    dir = Nothing

                Else

                    ' The lists are cleared before the exception, so a missing folder leaves both
                    ' lists empty.
                    SetLists()
                    Throw New IO.DirectoryNotFoundException()

                End If

            Else
                SetLists()
                SetLabelPanel(lblPanAvl, msAvlCap)
                SetLabelPanel(lblPanSel, msSelCap)
            End If

        End Set
    End Property
    Public WriteOnly Property diprop_MultiSelect() As Boolean
        Set(ByVal Value As Boolean)
            ' Besides multi-row selection in lstAvl, this flag makes AddToSel clear lstSel before
            ' every add, so single mode keeps one selected row.
            m_multiRows = Value
            Me.lstAvl.MultiSelect = Value
            If Not Value Then
                Me.btnTrSelAll.Visible = False
                Me.btnselremoveall.Visible = False

                ' The remove-highlighted button takes the hidden remove-all button's place so no
                ' gap is left.
                Me.btnSelRemoveHighlighted.Location = Me.btnselremoveall.Location
            End If
        End Set
    End Property

    Public WriteOnly Property diprop_Font() As Font
        Set(ByVal Value As Font)
            moFont = Value
        End Set
    End Property

    Public WriteOnly Property diprop_gradColor_bg() As Color
        Set(ByVal Value As Color)
            moGradColor_bg = Value
        End Set
    End Property
    Public WriteOnly Property diprop_gradColor_1() As Color
        Set(ByVal Value As Color)
            moGradColor_1 = Value
        End Set
    End Property
    Public WriteOnly Property diprop_gradColor_2() As Color
        Set(ByVal Value As Color)
            moGradColor_2 = Value
        End Set
    End Property


    Public WriteOnly Property diprop_HashTableName() As Hashtable
        Set(ByVal Value As Hashtable)
            ' Each entry's Key goes to Tag and its Value to Text; the list is then sorted
            ' ascending on column 0 because Hashtable enumeration order is not defined.
            mHashTable = Value
            SetLists()
            Dim item As ListViewItem
            Dim hash_enumerator As IDictionaryEnumerator
            hash_enumerator = mHashTable.GetEnumerator
            While hash_enumerator.MoveNext
                item = New ListViewItem
                item.Tag = hash_enumerator.Key
                item.Text = hash_enumerator.Value
                lstAvl.Items.Add(item)
            End While
            SetCount()
            ApplyColumnSort(lstAvl, 0, 1)
        End Set

    End Property

    Public WriteOnly Property diprop_isHashTable() As Boolean
        Set(ByVal value As Boolean)
            bisHashTable = value
        End Set
    End Property
    Public WriteOnly Property diprop_SetSelectedItems() As String
        Set(ByVal Value As String)
            ' Adds a Text-only row with no Tag and no duplicate check, unlike AddToSel.
            lstSel.Items.Add(Value)
            SetCount()
        End Set
    End Property
    ''' <summary>
    ''' Joins the Tag of each selected row with "{[~]}"; for folder files added with a text format
    ''' this is the full path.
    ''' </summary>
    Public ReadOnly Property diprop_GetFilenameWithPath() As String
        Get
            Dim i As Integer
            Dim lst As ListViewItem
            Dim slistField As String
            Dim sListItem As String = ""
            slistField = ""
            For i = 0 To lstSel.Items.Count - 1
                lst = lstSel.Items(i)
                slistField = lst.Tag
                If (sListItem.Length > 0) Then
                    sListItem = sListItem & "{[~]}"
                End If
                sListItem = sListItem & slistField

            Next
            Return sListItem
        End Get
    End Property

    Public WriteOnly Property diprop_ClearListOnAddressChange() As Boolean
        Set(ByVal Value As Boolean)
            mClearList = Value
        End Set
    End Property

    ''' <summary>
    ''' Matching is case-insensitive; every matching row is selected and every other row is
    ''' deselected.
    ''' </summary>
    Public WriteOnly Property diprop_SelectValueInSelectedList() As String
        Set(ByVal Value As String)
            Dim lst As ListViewItem
            If lstSel.Items.Count > 0 Then
                For Each lst In lstSel.Items
                    If lst.Text.ToLower = Value.ToLower Then
                        lst.Selected = True
                    Else
                        lst.Selected = False
                    End If
                Next
            End If
        End Set
    End Property

#End Region

#Region "Handles"
    Private Sub DI5_SelectionList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLists()
    End Sub

    Private Sub DI5_SelectionList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Splits Pnl_Main evenly around the splitter; a 400 pixel panel with a 4 pixel splitter
        ' gives pnlAvl 198.
        Me.pnlAvl.Width = (Me.Pnl_Main.Width / 2) - (Me.Splitter1.Width / 2)
    End Sub
    Private Sub lstAvl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvl.Click
        If Me.lstAvl.SelectedItems.Count > 0 Then
            RaiseEvent ClickAVL(lstAvl.SelectedItems(0).Text)
        End If
    End Sub
    Private Sub lstAvl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvl.DoubleClick
        AddToSel()
    End Sub
    Private Sub lstAvl_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstAvl.ItemDrag
        Me.lstAvl.DoDragDrop(lstAvl.SelectedItems, DragDropEffects.All)
    End Sub
    Private Sub lstAvl_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstAvl.ColumnClick
        Me.ApplyColumnSort(CType(sender, ListView), e.Column)
        If lstAvl.Columns.Count > 0 Then
            ' Resets the single column to the panel width after sorting.
            lstAvl.Columns(0).Width = pnlAvl.Width
        End If
    End Sub
    Private Sub pnlAvl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlAvl.Resize
        If lstAvl.Columns.Count > 0 Then
            lstAvl.Columns(0).Width = pnlAvl.Width
            If lstSel.Columns.Count > 0 Then
                ' lstSel's column takes whatever width pnlAvl leaves of Pnl_Main.
                lstSel.Columns(0).Width = Me.Pnl_Main.Width - Me.pnlAvl.Width
            End If
        End If
    End Sub

    'Selected 
    Private Sub lstSel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSel.DoubleClick
        ' The highlighted rows are removed before DoubleClickSEL is raised, so handlers see the
        ' reduced list.
        RemoveSelections()
        RaiseEvent DoubleClickSEL()
    End Sub

    Private Sub lstSel_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSel.DragDrop
        ' The dropped data is not read; AddToSel copies whatever is currently selected in lstAvl.
        AddToSel()
    End Sub
    Private Sub lstSel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSel.DragEnter
        ' Check for the standard DataFormat.
        If e.Data.GetDataPresent(DataFormats.Text) Then

            ' KeyState 1 means only the left mouse button is down, giving Copy; any added modifier
            ' key or button gives Move.
            If e.KeyState = 1 Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        Else
            e.Effect = DragDropEffects.All

        End If
      
    End Sub

    Private Sub btnSelRemoveHighlighted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelRemoveHighlighted.Click
        RemoveSelections()
    End Sub
    Private Sub btnselremoveall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnselremoveall.Click
        ' Selects all Selected rows, removes them through the shared removal path, then clears the
        ' selection state.
        SelectDeselectall(True, False)
        RemoveSelections()
        SelectDeselectall(False, False)
    End Sub
    Private Sub lstSel_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstSel.ColumnClick
        Me.ApplyColumnSort(CType(sender, ListView), e.Column)
    End Sub
    Private Sub pnlSel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlSel.Resize
        If lstSel.Columns.Count > 0 Then
            lstSel.Columns(0).Width = Me.Pnl_Main.Width - Me.pnlAvl.Width
        End If
    End Sub

    Private Sub Splitter1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Splitter1.Paint
        SetControlGradientEffect(CType(sender, Control), GRAD_EffectFor.BARS, e)
    End Sub
#Region " Tool"    
    Public Sub btnTrSelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTrSelAll.Click
        ' Selects every Available row so AddToSel copies them all, then deselects them again.
        SelectDeselectall(True, True)
        AddToSel()
        SelectDeselectall(False, True)
    End Sub
    Private Sub btnTrAutoselect_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub btnAvlSelHighlighted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvlSelHighlighted.Click
        AddToSel()
    End Sub
#End Region

#End Region

#Region "functions"

    ''' <summary>
    ''' Only stores the text; labels and columns change on the next SetCount or SetLists, and
    ''' tooltips on the next SetListsLayout.
    ''' </summary>
    Public Function dimet_SetCaptions(ByVal eCaptionFor As DI5_SelListCaptionFor, ByVal sVal As String)
        Select Case eCaptionFor
            Case DI5_SelListCaptionFor.AVL
                msAvlCap = sVal
            Case DI5_SelListCaptionFor.SEL
                msSelCap = sVal
            Case DI5_SelListCaptionFor.FILE
                msFiles = sVal
            Case DI5_SelListCaptionFor.TREMALLSEL
                msTipRemAll = sVal
            Case DI5_SelListCaptionFor.TREMSEL
                msTipRemSel = sVal
            Case DI5_SelListCaptionFor.TSELALLAVL
                msTipSelAllAvl = sVal
            Case DI5_SelListCaptionFor.TSELAVL
                msTipSelAvl = sVal
        End Select
    End Function

    ''' <summary>
    ''' Writes "caption (extra)" into the label panel; SetCount passes a count, so "Available" with
    ''' 5 items shows "Available (5)", and an empty caption shows just "5".
    ''' </summary>
    Private Function SetLabelPanel(ByVal oLblPanelCtrl As DI5_LabelPanel.DI5_LabelPanel, ByVal sText As String, Optional ByVal sExtraText As String = "")

        Dim iSetTextOption As Integer = 100
        Dim sOutText As String = ""

        If sText.Length > 0 Then
            sOutText = sText
        End If

        ' The default font is stored in moFont, so it stays in use until diprop_Font replaces it.
        If moFont Is Nothing Then moFont = New Font("Arial", 8, FontStyle.Regular)

        If sExtraText.Length > 0 Then

            If sOutText.Length > 0 Then
                oLblPanelCtrl.dimet_SetText(sOutText & " (" & sExtraText & ")", moFont.Name, CInt(moFont.Size), moFont.Style, mbRTL, iSetTextOption)
            Else
                oLblPanelCtrl.dimet_SetText(sExtraText, moFont.Name, CInt(moFont.Size), moFont.Style, mbRTL, iSetTextOption)
            End If

        Else

            oLblPanelCtrl.dimet_SetText(sText, moFont.Name, CInt(moFont.Size), moFont.Style, mbRTL, iSetTextOption)

        End If

    End Function
   
    ''' <summary>
    ''' Each selected Available row is copied unless lstSel already has a row whose text matches
    ''' case-insensitively.
    ''' </summary>
    Private Sub AddToSel()

        Dim bDuplicate As Boolean = False
        Dim i, k As Integer
        Dim itemAvl As ListViewItem
        Dim itemSel As ListViewItem

        If Not bisHashTable Then
            For i = 0 To lstAvl.SelectedItems.Count - 1
                itemAvl = New ListViewItem
                itemAvl.Text = lstAvl.SelectedItems(i).Text
                itemAvl.Tag = lstAvl.SelectedItems(i).Tag
                ' In single-row mode lstSel is emptied before each copy, so only the last selected
                ' row remains.
                If m_multiRows = False Then
                    lstSel.Items.Clear()
                End If
                bDuplicate = False
                For k = 0 To lstSel.Items.Count - 1
                    If lstSel.Items(k).Text.ToLower = itemAvl.Text.ToLower Then
                        bDuplicate = True
                        Exit For
                    End If
                Next
                If bDuplicate = False Then
                    itemSel = lstSel.Items.Add(itemAvl)
                    If mbCreateTALMENEXTbls Then
                        ' The database path is the current folder plus the item text, so this
                        ' relies on the list having been filled by diprop_Address.
                        If m_ext.ToLower = ".mdb" Or m_ext.ToLower = ".tpl" Then
                            Dim filename As String = msFolder & "\" & itemAvl.Text
                            CreateTblsForTALMENEX(filename)
                        End If
                    End If
                    For k = 1 To itemAvl.SubItems.Count - 1
                        itemSel.SubItems.Add(itemAvl.SubItems(k).Text)
                    Next
                End If
            Next
        Else
            For i = 0 To lstAvl.SelectedItems.Count - 1
                itemAvl = New ListViewItem
                itemAvl.Text = lstAvl.SelectedItems(i).Text
                itemAvl.Tag = lstAvl.SelectedItems(i).Tag
                If m_multiRows = False Then
                    lstSel.Items.Clear()
                End If
                bDuplicate = False
                For k = 0 To lstSel.Items.Count - 1
                    If lstSel.Items(k).Text.ToLower = itemAvl.Text.ToLower Then
                        bDuplicate = True
                        Exit For
                    End If
                Next
                If bDuplicate = False Then

                    ' A new ListViewItem has one subitem, its own text, so this adds one row per
                    ' selected entry, carrying its Tag key.
                    For k = 0 To itemAvl.SubItems.Count - 1
                        itemSel = New ListViewItem
                        itemSel.Text = itemAvl.Text
                        itemSel.Tag = itemAvl.Tag

                        lstSel.Items.Add(itemSel)
                    Next
                End If
            Next
        End If
        SetCount()
        RaiseEvent DoubleClickAVL()
       
    End Sub
    ''' <summary>
    ''' Only rows highlighted in lstSel are removed; the Available list is not changed.
    ''' </summary>
    Private Sub RemoveSelections()
        Dim lst As ListViewItem
        For Each lst In lstSel.SelectedItems
            lst.Remove()
        Next
        SetCount()
    End Sub
    Private Sub SetCount()
        SetLabelPanel(lblPanAvl, msAvlCap, lstAvl.Items.Count)
        SetLabelPanel(lblPanSel, msSelCap, lstSel.Items.Count)
    End Sub
    ''' <summary>
    ''' The column headers are rebuilt with the current msFiles caption, and lstSel's column is
    ''' sized from lstAvl's width.
    ''' </summary>
    Private Sub SetLists()
        lstAvl.Items.Clear()
        lstAvl.Columns.Clear()
        lstAvl.Columns.Add(msFiles, lstAvl.Width, HorizontalAlignment.Left)
        If mClearList Then
            lstSel.Items.Clear()
            lstSel.Columns.Clear()
            lstSel.Columns.Add(msFiles, lstAvl.Width, HorizontalAlignment.Left)
        End If
    End Sub

    ''' <summary>
    ''' Both lists must already have a first column, as SetLists creates; a new ToolTip is made on
    ''' each call.
    ''' </summary>
    Public Sub SetListsLayout()

        lstAvl.Columns(0).Text = msFiles
        lstSel.Columns(0).Text = msFiles

        SetLabelPanel(lblPanAvl, msAvlCap, lstAvl.Items.Count)
        SetLabelPanel(lblPanSel, msSelCap, lstSel.Items.Count)

        Dim tool As New ToolTip()
        tool.SetToolTip(btnAvlSelHighlighted, msTipSelAvl)
        tool.SetToolTip(btnTrSelAll, msTipSelAllAvl)
        tool.SetToolTip(btnselremoveall, msTipRemAll)
        tool.SetToolTip(btnSelRemoveHighlighted, msTipRemSel)

    End Sub
    Private Sub SelectDeselectall(ByVal bselect As Boolean, ByVal bAvl As Boolean)
        Dim i As Integer
        If bAvl Then
            For i = 0 To lstAvl.Items.Count - 1
                lstAvl.Items(i).Selected = bselect
            Next
        Else
            For i = 0 To lstSel.Items.Count - 1
                lstSel.Items(i).Selected = bselect
            Next
        End If

    End Sub
    ''' <summary>
    ''' With bSortASC at -1 the last order of the list is reversed; any other value, such as the 1
    ''' from diprop_HashTableName, forces ascending.
    ''' </summary>
    Public Sub ApplyColumnSort(ByVal lst As ListView, ByVal ColNum As Integer, Optional ByVal bSortASC As Integer = -1)

        Dim i As Integer
        Dim imgIndex As Integer
        Dim tCol As LVCOLUMN

        With lst
            ' If ByVal argument not specified...
            If bSortASC = -1 Then
                ' Then reverse last sort
                If .Sorting = SortOrder.Ascending Then
                    .Sorting = SortOrder.Descending
                Else
                    .Sorting = SortOrder.Ascending
                End If
            Else
                ' Otherwise sort in ByVal order
                .Sorting = SortOrder.Ascending
            End If

            ' Call sort functions
            .ListViewItemSorter = New ColumnSorter(.Sorting, ColNum)
            .Sort()
        End With

        For i = 0 To lst.Columns.Count - 1
            If i = ColNum Then
                tCol.iImage = imgIndex
            Else
                tCol.iImage = -1
            End If
            tCol.cchTextMax = 0
            tCol.cx = 0
            tCol.iOrder = 0
            tCol.iSubItem = 0
            tCol.pszText = 0
        Next

    End Sub

    ''' <summary>
    ''' BACKGROUND and the two bottom-line values set BackColor, and unset colours stay Color.Empty;
    ''' BARS and TOOLBAR paint a gradient from colour 1 to colour 2 instead and leave BackColor
    ''' alone.
    ''' </summary>
    Public Sub SetControlGradientEffect(ByVal oCtrl As Control, ByVal eGRAD_EffectFor As GRAD_EffectFor, Optional ByVal e As PaintEventArgs = Nothing)

        Dim setColor As Color

        Select Case eGRAD_EffectFor
            Case GRAD_EffectFor.BACKGROUND
                setColor = moGradColor_bg
            Case GRAD_EffectFor.BOTTOM_LINE1
                setColor = moGradColor_1
            Case GRAD_EffectFor.BOTTOM_LINE2
                setColor = moGradColor_2

            Case GRAD_EffectFor.BARS


                Try

                    If TypeOf oCtrl Is Splitter Then CType(oCtrl, Splitter).SuspendLayout()

                    If TypeOf oCtrl Is Panel Then CType(oCtrl, Panel).SuspendLayout()

                    ' Needs the paint arguments; if e is Nothing the exception is caught and
                    ' nothing is painted.
                    Using lgr As New LinearGradientBrush(e.ClipRectangle, moGradColor_1, moGradColor_2, _
                        LinearGradientMode.Horizontal), oRegion As New Region(e.ClipRectangle)

                        e.Graphics.FillRegion(lgr, oRegion)
                    End Using

                    If TypeOf oCtrl Is Splitter Then CType(oCtrl, Splitter).ResumeLayout()

                    If TypeOf oCtrl Is Panel Then CType(oCtrl, Panel).ResumeLayout()

                Catch ex As Exception

                End Try

                Exit Sub
            Case GRAD_EffectFor.TOOLBAR

                Try

                    ' Assumes a Panel; for any other control the cast fails, the exception is
                    ' caught and nothing is painted.
                    CType(oCtrl, Panel).SuspendLayout()

                    Using lgr As New LinearGradientBrush(e.ClipRectangle, moGradColor_1, moGradColor_2, _
                        LinearGradientMode.Vertical), oRegion As New Region(e.ClipRectangle)

                        e.Graphics.FillRegion(lgr, oRegion)
                    End Using

                    CType(oCtrl, Panel).ResumeLayout()

                Catch ex As Exception

                End Try

                Exit Sub

        End Select

        oCtrl.BackColor = setColor

    End Sub

    ''' <summary>
    ''' Untyped parameter, so member calls are late-bound; walks the whole control tree but only
    ''' RTLListView and RTLPanel controls are mirrored and flipped.
    ''' </summary>
    Private Sub set_RTL(ByVal oControl)

        Dim i As Integer
        With oControl
            For i = 0 To .controls.count - 1
                If TypeOf .controls(i) Is RTLListView Or TypeOf .controls(i) Is RTLPanel Then
                    .controls(i).mirrored = mbRTL
                    If mbRTL Then
                        .controls(i).RightToLeft = RightToLeft.Yes
                    Else
                        .controls(i).RightToLeft = RightToLeft.No
                    End If
                End If

                ' Recursion goes into every control with children, not just the mirrored types.
                If .controls(i).controls.count > 0 Then
                    set_RTL(.controls(i))
                End If

            Next
        End With
    End Sub

    Sub CreateTblsForTALMENEX(ByVal sFilename As String)

        ' Tables are only created in files that pass the probe in IsDevInfo5Database.
        If Not IsDevInfo5Database(sFilename) Then Exit Sub

        Dim oDB As DataBase = Nothing
        Dim oQuery As Queries

        Const dbpwd As String = "<database-password>"
        Const ServerType As DBServerType = DBServerType.JET

        Try
            oDB = New DataBase(ServerType, sFilename, dbpwd, "", "")
            oQuery = New Queries
            ' The table prefix comes from TALMENEX.Database.SetTablePrefix, and the language
            ' suffix from the database's default-language query, each joined with "_".
            oQuery.TablePrefix = TALMENEX.Database.SetTablePrefix(oDB) & "_"
            oQuery.Language = "_" & oDB.ExecuteScalar(oQuery.GetDefaultLanguages(oQuery.TablePrefix, False))
            TALMENEX.clsTALMENEX.CreateTables(oDB, oQuery)
        Catch ex As Exception
            ' Failures are shown to the user and not rethrown, so AddToSel still adds the row.
            MsgBox(ex.ToString)
        Finally
            If Not IsNothing(oDB) Then
                oDB.Dispose()
                oDB = Nothing
            End If
            If Not IsNothing(oQuery) Then
                oQuery = Nothing
            End If
        End Try
      
    End Sub
    
    ''' <summary>
    ''' Returns False when the file cannot be opened, the prefix or language query fails, or
    ''' counting DB_Available_Databases fails or yields Nothing.
    ''' </summary>
    Function IsDevInfo5Database(ByVal sSrcFile As String) As Boolean

        Dim sTblCustDBAvlDbs As String
        Dim bIsDevInfo5Database As Boolean = True
        Dim sDBPwd As String
        Dim oQuery As Queries

        Dim item As DataRowView
        Dim o_lang_DataView As Data.DataView
        Dim oDB As DataBase = Nothing

        sTblCustDBAvlDbs = ""
        sDBPwd = "<database-password>"

        Try
            oQuery = New Queries
            oDB = New DataBase(DBServerType.JET, sSrcFile, sDBPwd, "", "")

            o_lang_DataView = oDB.ExtractDataView(oQuery.GetDefaultLanguages((oDB.ExecuteScalar(oQuery.Import_Prefix())) & "_", False))
            ' The probe does not depend on the row, so it simply runs once per default-language
            ' row.
            For Each item In o_lang_DataView
                sTblCustDBAvlDbs = "DB_Available_Databases"

                Try
                    If oDB.ExecuteScalar("SELECT count(*) FROM " & sTblCustDBAvlDbs & " WHERE 1=1") Is Nothing Then
                        bIsDevInfo5Database = False
                        Return bIsDevInfo5Database
                    End If
                Catch ex As Exception
                    bIsDevInfo5Database = False
                    Return bIsDevInfo5Database
                End Try
            Next

            ' Also reached when the language view has no rows, so a database with no default
            ' languages counts as valid.
            bIsDevInfo5Database = True
        Catch ex As Exception
            bIsDevInfo5Database = False
        Finally
            ' Disposed here on every path, the early returns and errors included.
            If Not IsNothing(o_lang_DataView) Then o_lang_DataView.Dispose()
            If Not IsNothing(oDB) Then oDB.Dispose()
        End Try

        Return bIsDevInfo5Database

    End Function

#End Region

    
End Class
