Imports System.IO
Imports DI5_SelectionList

Public Class SelectionListTests
    Inherits Host

    ''' <summary>
    ''' The arrow buttons are found by Name anywhere in the list's tree.
    ''' </summary>
    Private Function Button(ByVal sName As String) As DI5_XPControls.Forms.Controls.DI5_HoverGradientButton
        Return Child(Of DI5_XPControls.Forms.Controls.DI5_HoverGradientButton)(sName)
    End Function

    Private Function Caption(ByVal sName As String) As String
        Return Child(Of Label)(sName).Text
    End Function

    ''' <summary>Lists a.mdb, b.mdb and c.mdb with paths and multi-select on.</summary>
    Private Sub ListThree()
        List.diprop_SetTextFormat = "mdb"
        List.diprop_MultiSelect = True
        ' The address is set last, once format and multi-select are in place, and the files are
        ' written out of order so no test depends on the order they are made in.
        List.diprop_Address = MakeFiles("b.mdb", "a.mdb", "c.mdb")
    End Sub

    <Fact>
    Public Sub ListsTheFolderFilesOfTheExtensionLessTheFiltered()
        List.diprop_Extension = ".mdb"
        List.diprop_SetTextFormat = "mdb"
        List.diprop_FileFilter = "skip.mdb"
        List.diprop_Address = MakeFiles("a.mdb", "B.MDB", "skip.mdb", "c.txt")

        ' a.mdb and B.MDB pass the extension, skip.mdb is dropped by the filter and c.txt by its
        ' extension. Sorting ordinally puts "B.MDB" (0x42) before "a.mdb" (0x61), so the check
        ' does not depend on the list's own order.
        Assert.Equal({"B.MDB", "a.mdb"}, Avl.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s, StringComparer.Ordinal))
        ' The caption carries the row count in brackets: two rows give "Available (2)".
        Assert.Equal("Available (2)", Caption("lblPanAvl"))
    End Sub

    <Fact>
    Public Sub AddressRules()
        ' Another text format keeps only the names that start with it.
        List.diprop_SetTextFormat = "rep"
        List.diprop_Address = MakeFiles("report.mdb", "other.mdb")
        Assert.Equal("report.mdb", Texts(Avl))

        ' An empty address resets the lists and shows the captions alone.
        List.diprop_Address = ""
        Assert.Equal(0, Avl.Items.Count)
        Assert.Equal("Available", Caption("lblPanAvl"))

        ' A folder that does not exist is expected to surface as DirectoryNotFoundException from
        ' the setter.
        Assert.Throws(Of DirectoryNotFoundException)(Sub() List.diprop_Address = Path.Combine(Folder, "missing"))
    End Sub

    <Fact>
    Public Sub LoadsAHashtableSortedAndGivesBackItsKeys()
        List.diprop_isHashTable = True
        List.diprop_MultiSelect = True
        ' Rows show the values, sorted: Alpha, Mid, Zeta, while the keys 7, 5 and 3 stay behind
        ' them.
        List.diprop_HashTableName = New Hashtable From {{3, "Zeta"}, {7, "Alpha"}, {5, "Mid"}}
        Assert.Equal("Alpha,Mid,Zeta", Texts(Avl))

        Highlight("Alpha", "Zeta")
        Button("btnAvlSelHighlighted").PerformClick()
        ' The choice gives back keys, not texts, in the order added: Alpha then Zeta become
        ' "7{[~]}3".
        Assert.Equal("7{[~]}3", List.diprop_GetSelectedItems)
    End Sub

    <Fact>
    Public Sub AddsTheHighlightedRowsByButtonDoubleClickAndDrop()
        Dim iAdds As Integer
        AddHandler List.DoubleClickAVL, Sub() iAdds += 1
        ListThree()

        Highlight("a.mdb")
        Button("btnAvlSelHighlighted").PerformClick()
        Highlight("b.mdb")
        Raise(Avl, "OnDoubleClick", EventArgs.Empty)
        Highlight("c.mdb")
        ' The drag data is Nothing, so the drop is expected to take the rows highlighted in Avl
        ' rather than anything carried by the drag.
        Raise(Sel, "OnDragDrop", New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))

        Assert.Equal("a.mdb,b.mdb,c.mdb", Texts(Sel))
        ' Three adds by three different routes give 3, so DoubleClickAVL is expected from the
        ' button and the drop as well as the double-click.
        Assert.Equal(3, iAdds)
        Assert.Equal("Selected (3)", Caption("lblPanSel"))
    End Sub

    <Fact>
    Public Sub AddsAllAndReadsTheChoiceBack()
        ListThree()
        Button("btnTrSelAll").PerformClick()

        Assert.Equal(3, Sel.Items.Count)
        Dim sNames() As String = Texts(Sel).Split(","c)
        ' Add-all may order the rows any way; the expected strings are built from the order Sel
        ' shows.
        Assert.Equal(String.Join("{[~]}", sNames), List.diprop_GetSelectedItems)
        Assert.Equal(String.Join("{[~]}", sNames.Select(Function(s) Path.Combine(Folder, s))), List.diprop_GetFilenameWithPath)
        ' After add-all, no row is expected to stay highlighted in Avl.
        Assert.Equal(0, Avl.SelectedItems.Count)
    End Sub

    <Fact>
    Public Sub AddRules()
        ' A row whose text matches a chosen one, ignoring case, is skipped.
        List.diprop_SetTextFormat = "mdb"
        List.diprop_MultiSelect = True
        ' Two names that differ only in case need a case-sensitive file system to be two files.
        List.diprop_Address = MakeFiles("same.mdb", "SAME.mdb")
        Button("btnTrSelAll").PerformClick()
        Assert.Equal(1, Sel.Items.Count)

        ' With single selection only the last added stays.
        List.diprop_MultiSelect = False
        ' Setting the folder again lists both rows once more so each can be highlighted.
        List.diprop_Address = Folder
        Highlight("same.mdb")
        Raise(Avl, "OnDoubleClick", EventArgs.Empty)
        Highlight("SAME.mdb")
        Raise(Avl, "OnDoubleClick", EventArgs.Empty)
        ' Under single selection the second add replaces the first, leaving only SAME.mdb.
        Assert.Equal("SAME.mdb", Texts(Sel))
    End Sub

    <Fact>
    Public Sub RemovesHighlightedByButtonAndDoubleClickAndAllByButton()
        Dim iRemoves As Integer
        AddHandler List.DoubleClickSEL, Sub() iRemoves += 1
        ListThree()
        Button("btnTrSelAll").PerformClick()

        Sel.Items(0).Selected = True
        Button("btnSelRemoveHighlighted").PerformClick()
        Assert.Equal(2, Sel.Items.Count)

        Sel.Items(0).Selected = True
        Raise(Sel, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(1, Sel.Items.Count)
        ' Two rows were removed but iRemoves is 1: only the double-click is expected to raise
        ' DoubleClickSEL, not the remove button.
        Assert.Equal(1, iRemoves)

        Button("btnselremoveall").PerformClick()
        Assert.Equal(0, Sel.Items.Count)
        Assert.Equal("Selected (0)", Caption("lblPanSel"))
    End Sub

    <Fact>
    Public Sub SetsTheChoiceFromCode()
        List.diprop_SetSelectedItems = "first.mdb"
        List.diprop_SetSelectedItems = "second.mdb"
        ' A second set appends rather than replaces, giving "first.mdb{[~]}second.mdb".
        Assert.Equal("first.mdb{[~]}second.mdb", List.diprop_GetSelectedItems)
        Assert.Equal("Selected (2)", Caption("lblPanSel"))

        List.diprop_SelectValueInSelectedList = "SECOND.MDB"
        ' Matching ignores case, and only the matching row is left highlighted.
        Assert.Equal({False, True}, Sel.Items.Cast(Of ListViewItem).Select(Function(i) i.Selected))

        List.diprop_ClearSelectedItems = False
        ' False is expected to leave the choice untouched; only True clears it.
        Assert.Equal(2, Sel.Items.Count)
        List.diprop_ClearSelectedItems = True
        Assert.Equal(0, Sel.Items.Count)
        Assert.Equal("Selected (0)", Caption("lblPanSel"))
    End Sub

    <Fact>
    Public Sub SortsByColumnAscendingThenReversed()
        ListThree()
        Raise(Avl, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal("a.mdb,b.mdb,c.mdb", Texts(Avl))
        Raise(Avl, "OnColumnClick", New ColumnClickEventArgs(0))
        ' The first click on column 0 sorts ascending and a second click on the same column
        ' reverses it.
        Assert.Equal("c.mdb,b.mdb,a.mdb", Texts(Avl))
    End Sub

    <Fact>
    Public Sub CaptionsAndFontReachTheLabelPanels()
        Dim oFont As New Font(FontFamily.GenericMonospace, 12, FontStyle.Bold)
        ListThree()
        List.dimet_SetCaptions(DI5_SelectionList.DI5_SelectionList.DI5_SelListCaptionFor.AVL, "Files here")
        List.dimet_SetCaptions(DI5_SelectionList.DI5_SelectionList.DI5_SelListCaptionFor.SEL, "Chosen")
        List.dimet_SetCaptions(DI5_SelectionList.DI5_SelectionList.DI5_SelListCaptionFor.FILE, "Name")
        List.diprop_Font = oFont
        ' SetListsLayout is called after the captions and font are set; the caption then reads
        ' "Files here (3)" with the count added.
        List.SetListsLayout()

        Dim oLabel As Label = Child(Of Label)("lblPanAvl")
        Assert.Equal("Files here (3)", oLabel.Text)
        Assert.Equal("Chosen (0)", Caption("lblPanSel"))
        ' The FILE caption is the header of the first column of the selected list.
        Assert.Equal("Name", Sel.Columns(0).Text)
        Assert.Equal(oFont.Name, oLabel.Font.Name)
        Assert.Equal(12, oLabel.Font.Size)
        Assert.Equal(FontStyle.Bold, oLabel.Font.Style)
    End Sub

    <Fact>
    Public Sub RightToLeftMirrorsTheChildrenAndFlipsTheArrows()
        Dim oArrow As New Bitmap(2, 1)
        oArrow.SetPixel(0, 0, Color.Red)
        ' A 2x1 image, red only at the left pixel, shows whether the arrow is flipped.
        Button("btnTrSelAll").Image = oArrow

        List.diprop_RTL = True

        Assert.True(Avl.Mirrored)
        Assert.Equal(RightToLeft.Yes, Avl.RightToLeft)
        Assert.True(Child(Of RTLPanel)("pnlSelTop").Mirrored)
        Assert.True(Child(Of RTLSplitter)("Splitter1").Mirrored)
        Assert.Equal(RightToLeft.Yes, Child(Of Label)("lblPanSel").RightToLeft)
        ' Red moving from x 0 to x 1 is expected once right-to-left is on: the arrow images are
        ' mirrored horizontally.
        Assert.Equal(Color.Red.ToArgb, oArrow.GetPixel(1, 0).ToArgb)
    End Sub

    <Fact>
    Public Sub LayoutSwitches()
        Dim oRemoveAll As Point = Button("btnselremoveall").Location
        List.diprop_MultiSelect = False
        Assert.False(Button("btnTrSelAll").Visible)
        Assert.False(Button("btnselremoveall").Visible)
        ' With single selection the "all" buttons hide and remove-highlighted is expected in
        ' remove-all's old place.
        Assert.Equal(oRemoveAll, Button("btnSelRemoveHighlighted").Location)

        List.diprop_ShowBtnAvlSelHighlighted = False
        List.diprop_ShowBtnSelRemoveHighlighted = False
        Assert.False(Button("btnAvlSelHighlighted").Visible)
        Assert.False(Button("btnSelRemoveHighlighted").Visible)

        List.diprop_EnableDisableDragDrop = False
        Assert.False(Sel.AllowDrop)
        List.diprop_EnableDisableDragDrop = True
        Assert.True(Sel.AllowDrop)
    End Sub

    <Fact>
    Public Sub KeepsTheChoiceAcrossANewAddressWhenAsked()
        ListThree()
        Button("btnTrSelAll").PerformClick()
        List.diprop_ClearListOnAddressChange = False
        List.diprop_Address = Folder
        ' With clearing off, a new address keeps the three chosen rows; with clearing on the same
        ' address empties them.
        Assert.Equal(3, Sel.Items.Count)

        List.diprop_ClearListOnAddressChange = True
        List.diprop_Address = Folder
        Assert.Equal(0, Sel.Items.Count)
    End Sub

    <Fact>
    Public Sub GradientEffectsColourAndPaint()
        List.diprop_gradColor_bg = Color.Navy
        List.diprop_gradColor_1 = Color.Red
        List.diprop_gradColor_2 = Color.Blue
        Dim oPanel As New Panel
        List.SetControlGradientEffect(oPanel, DI5_SelectionList.DI5_SelectionList.GRAD_EffectFor.BACKGROUND)
        Assert.Equal(Color.Navy, oPanel.BackColor)
        List.SetControlGradientEffect(oPanel, DI5_SelectionList.DI5_SelectionList.GRAD_EffectFor.BOTTOM_LINE2)
        ' BACKGROUND takes the plain background colour, BOTTOM_LINE2 the second gradient colour.
        Assert.Equal(Color.Blue, oPanel.BackColor)

        ' BARS runs left to right, TOOLBAR top to bottom.
        For Each eEffect In {DI5_SelectionList.DI5_SelectionList.GRAD_EffectFor.BARS, DI5_SelectionList.DI5_SelectionList.GRAD_EffectFor.TOOLBAR}
            Using oBitmap As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(oBitmap)
                List.SetControlGradientEffect(oPanel, eEffect, New PaintEventArgs(g, New Rectangle(0, 0, 40, 40)))
                Dim oLast As Color = If(eEffect = DI5_SelectionList.DI5_SelectionList.GRAD_EffectFor.BARS, oBitmap.GetPixel(39, 0), oBitmap.GetPixel(0, 39))
                ' The end pixels are only near the pure colours, so over 200 in red at (0,0) and
                ' in blue at the far end is the test: BARS ends at (39,0), TOOLBAR at (0,39).
                Assert.True(oBitmap.GetPixel(0, 0).R > 200 AndAlso oLast.B > 200)
            End Using
        Next
        ' Painting with PaintEventArgs is expected to leave BackColor at the Blue set earlier.
        Assert.Equal(Color.Blue, oPanel.BackColor)
    End Sub

    <Fact>
    Public Sub ArrowButtonsPaintTheColoursOfTheirState()
        Dim oButton = Button("btnTrSelAll")
        oButton.BackColor1 = Color.Red
        oButton.BackColor2 = Color.Red
        oButton.HoverColor1 = Color.Blue
        oButton.HoverColor2 = Color.Blue
        oButton.ClickColor1 = Color.Lime
        oButton.ClickColor2 = Color.Lime
        oButton.BorderNormalColor = Color.Black
        oButton.BorderHoverColor = Color.Yellow
        oButton.BorderSelectedColor = Color.White
        ' Face and border colours, as drawn.
        Dim Look = Function()
                       Using oBitmap As New Bitmap(oButton.Width, oButton.Height)
                           oButton.DrawToBitmap(oBitmap, New Rectangle(Point.Empty, oBitmap.Size))
                           ' Each pair is one solid colour, so (3,3) shows the face and (0,0) the
                           ' one-pixel border drawn at the edge.
                           Return {oBitmap.GetPixel(3, 3).ToArgb, oBitmap.GetPixel(0, 0).ToArgb}
                       End Using
                   End Function

        Assert.Equal({Color.Red.ToArgb, Color.Black.ToArgb}, Look())
        Raise(oButton, "OnMouseEnter", EventArgs.Empty)
        ' Entering sets Hover: blue face, and yellow border because BorderHover is on here.
        Assert.Equal({Color.Blue.ToArgb, Color.Yellow.ToArgb}, Look())
        oButton.BorderHover = False
        ' DrawToBitmap repaints on each Look, so turning BorderHover off shows at once as the
        ' normal black border.
        Assert.Equal({Color.Blue.ToArgb, Color.Black.ToArgb}, Look())
        ' Only the left button moves to Pressed: lime face and the selected white border.
        Raise(oButton, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0))
        Assert.Equal({Color.Lime.ToArgb, Color.White.ToArgb}, Look())
        Raise(oButton, "OnMouseLeave", EventArgs.Empty)
        ' Leaving sets Normal even from Pressed, so red and black come back.
        Assert.Equal({Color.Red.ToArgb, Color.Black.ToArgb}, Look())
    End Sub

    <Fact>
    Public Sub ClickReportsTheClickedRow()
        Dim sClicked As String = ""
        ' ClickAVL passes the text of the highlighted row.
        AddHandler List.ClickAVL, Sub(s) sClicked = s
        ListThree()
        Highlight("c.mdb")
        Raise(Avl, "OnClick", EventArgs.Empty)
        Assert.Equal("c.mdb", sClicked)
    End Sub

End Class
