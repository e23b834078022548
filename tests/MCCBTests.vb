''' <summary>Tests of what the control does for a program, each with the checks it rests on.</summary>
Public Class MCCBTests
    Inherits HostedControl

    ''' <summary>
    ''' "AN" matches rows 0 and 2 but not row 1, which the search tests rely on.
    ''' </summary>
    Private Sub FillThreeRows()
        Fill("Ann,Oslo", "Bob,Rome", "Joanna,Paris")
    End Sub

    <Fact>
    Public Sub Create_ShowsHeaderBoxAndDropButtonCollapsed()
        ' Before any AddColumn the control already shows one header, one value box and the drop
        ' button, collapsed to 38 pixels high.
        Assert.True(Part("Hdr0").Visible)
        Assert.True(Part("Box0").Visible)
        Assert.NotNull(CType(Part("LblDrop"), Label).Image)
        Assert.Equal(38, Combo.Height)
    End Sub

    <Fact>
    Public Sub AddColumn_PlacesColumnsSideBySideAndMovesDropButton()
        Fill()
        ' Neighbouring columns overlap by one pixel: Name starts at 0 with width 100, so City
        ' starts at 100 - 1 = 99.
        Assert.Equal(99, Part("Hdr1").Left)
        Assert.Equal(99, Part("Box1").Left)
        Assert.Equal("City", Part("Hdr1").Text)
        Assert.Equal(ContentAlignment.MiddleRight, CType(Part("Box1"), Label).TextAlign)
        Assert.Equal(2, List.Columns.Count)
        ' The drop button follows the last column at 99 + 80 - 1 = 178, and the control ends 20
        ' pixels later, at 198.
        Assert.Equal(178, Part("LblDrop").Left)
        Assert.Equal(198, Combo.Width)
    End Sub

    <Fact>
    Public Sub AddRow_AddsStringsAndRefusesTooManyOrNonStrings()
        Fill()
        Assert.True(Combo.AddRow(New String() {"Ann", "Oslo"}))
        Assert.Equal("Oslo", List.Items(0).SubItems(1).Text)

        Dim added = True
        ' A row with more values than columns is refused with a message box, and AddRow returns
        ' False.
        Assert.Equal({"Error: SubItems (3) exceeds the number of Columns (2)..."},
                     MessagesOf(Sub() added = Combo.AddRow(New String() {"a", "b", "c"})))
        Assert.False(added)
        ' Values that are not strings are refused too; only the message's prefix is checked.
        Dim shown = MessagesOf(Sub() added = Combo.AddRow(New Integer() {1, 2}))
        Assert.StartsWith("Error: ", Assert.Single(shown))
        Assert.False(added)
        Assert.Equal(1, List.Items.Count)
        Combo.DropDown()
        ' Only the one accepted row is listed, so the open list adds 17 + 1 pixels.
        Assert.Equal(38 + 18, Combo.Height)
    End Sub

    <Fact>
    Public Sub SelectedIndex_ShowsRowRaisesEventAndClosesList()
        FillThreeRows()
        Combo.DropDown()
        ' Setting SelectedIndex shows the row in the boxes, raises ItemSelectionChanged with its
        ' values and collapses the open list.
        Combo.SelectedIndex = 1
        Assert.Equal({"Bob", "Rome"}, Raised)
        Assert.Equal("Rome", Part("Box1").Text)
        Assert.Equal(38, Combo.Height)

        ' Indexes below 0 or past the last row show a message and leave the selection and boxes
        ' unchanged.
        Assert.Equal({"Error: Index cannot be negative..."}, MessagesOf(Sub() Combo.SelectedIndex = -1))
        Assert.Equal({"Error: Last Index = 2"}, MessagesOf(Sub() Combo.SelectedIndex = 3))
        Assert.Equal(1, Combo.SelectedIndex)
        Assert.Equal("Bob", Part("Box0").Text)

        Combo.AddRow(New String() {"Cy"})
        ' A row shorter than the columns gives "" for its missing values, in the event and in the
        ' boxes.
        Combo.SelectedIndex = 3
        Assert.Equal({"Cy", ""}, Raised)
        Assert.Equal("", Part("Box1").Text)
    End Sub

    <Fact>
    Public Sub FindNextItem_GoesFromMatchToMatchThenSaysNoMatch()
        FillThreeRows()
        ' The search is case-insensitive and by substring in the given column; a match is selected
        ' and the list opens to 38 + 3 * 17 + 1.
        Assert.Equal({"Ann", "Oslo"}, Combo.FindNextItem(0, "AN"))
        Assert.Equal("Oslo", Part("Box1").Text)
        Assert.Equal(38 + 52, Combo.Height)
        ' The same text again continues after the current match, passing over Bob.
        Assert.Equal({"Joanna", "Paris"}, Combo.FindNextItem(0, "AN"))
        Assert.Equal(2, Combo.SelectedIndex)

        Dim found As System.Array = {}
        ' Past the last match a message shows and Nothing is returned; the next call starts again
        ' from the first row.
        Assert.Equal({"Info: No match..."}, MessagesOf(Sub() found = Combo.FindNextItem(0, "AN")))
        Assert.Null(found)
        Assert.Equal({"Ann", "Oslo"}, Combo.FindNextItem(0, "AN"))
        ' A changed search text also starts from the first row, so Ann is found again.
        Assert.Equal({"Ann", "Oslo"}, Combo.FindNextItem(0, "n"))

        Combo.AddRow(New String() {"Cy"})
        Combo.AddRow(New String() {"Dan", "Lyon"})
        ' Row "Cy" has no value in column 1 and is passed over without error.
        Assert.Equal({"Dan", "Lyon"}, Combo.FindNextItem(1, "lyon"))
    End Sub

    <Fact>
    Public Sub FindNextItem_RefusesColumnIndexOutOfRange()
        FillThreeRows()
        Dim found As System.Array = Nothing
        ' An out-of-range column shows a message and returns two Nothing strings, one per column,
        ' selecting nothing.
        Assert.Equal({"Error: ColumnIndex cannot be negative..."}, MessagesOf(Sub() found = Combo.FindNextItem(-1, "a")))
        Assert.Equal(New String(1) {}, found)
        Assert.Equal({"Error: Maximum ColumnIndex is 1..."}, MessagesOf(Sub() found = Combo.FindNextItem(2, "a")))
        Assert.Equal(New String(1) {}, found)
        Assert.Equal(-1, Combo.SelectedIndex)
    End Sub

    <Fact>
    Public Sub Clear_RemovesRowsEmptiesBoxesAndClosesList()
        FillThreeRows()
        ' Bob is selected first, so Clear is seen to reset a real selection.
        Combo.FindNextItem(1, "rome")
        Combo.Clear()
        Assert.Equal(0, List.Items.Count)
        Assert.Equal("", Part("Box0").Text)
        Assert.Equal("", Part("Box1").Text)
        Assert.Equal(-1, Combo.SelectedIndex)
        Assert.Equal(38, Combo.Height)

        Combo.AddRow(New String() {"Ann", "Rome"})
        ' After Clear the search starts from the new first row.
        Assert.Equal({"Ann", "Rome"}, Combo.FindNextItem(1, "rome"))
    End Sub

    <Fact>
    Public Sub DropDown_OpensListOneLineARow()
        Fill()
        ' With no rows the list does not open and the height stays 38.
        Combo.DropDown()
        Assert.Equal(38, Combo.Height)
        FillThreeRows()
        Combo.DropDown()
        ' Each row takes 17 pixels and the list adds one more.
        Assert.Equal(3 * 17 + 1, List.Height)
        Assert.Equal(38 + 52, Combo.Height)
    End Sub

    <Fact>
    Public Sub DropButton_ClickTogglesListAndHoverHighlights()
        FillThreeRows()
        Dim button = Part("LblDrop")
        ' Two clicks on the drop button open and then close the list.
        Mouse(button, "OnClick")
        Assert.Equal(38 + 52, Combo.Height)
        Mouse(button, "OnClick")
        Assert.Equal(38, Combo.Height)

        ' Hovering sets the hand cursor on the whole control and colours the button; leaving
        ' restores both.
        Mouse(button, "OnMouseHover")
        Assert.Equal(Cursors.Hand, Combo.Cursor)
        Assert.Equal(Color.Orange, button.BackColor)
        Mouse(button, "OnMouseLeave")
        Assert.Equal(Cursors.Default, Combo.Cursor)
        Assert.Equal(Color.WhiteSmoke, button.BackColor)
    End Sub

    <Fact>
    Public Sub PickingARow_ShowsItClosesListAndRaisesEvent()
        FillThreeRows()
        Combo.DropDown()
        ' Selecting a list item directly has the same effects as setting SelectedIndex.
        List.Items(2).Selected = True
        Assert.Equal({"Joanna", "Paris"}, Raised)
        Assert.Equal("Joanna", Part("Box0").Text)
        Assert.Equal(2, Combo.SelectedIndex)
        Assert.Equal(38, Combo.Height)
    End Sub

    <Fact>
    Public Sub Styling_AppliesToEveryColumnAndLaysOutAgain()
        FillThreeRows()
        ' MaxItemsDisp caps the rows shown, so the height becomes 38 + 2 * 17 + 1 = 73.
        Combo.MaxItemsDisp = 2
        Assert.Equal(38 + 2 * 17 + 1, Combo.Height)
        Combo.HeaderHeight = 25
        Combo.BoxHeight = 30
        ' Header and box overlap by one pixel: the box starts at 25 - 1 = 24 and the list at 24 +
        ' 30 - 1 = 53, under a two-row list of 35.
        Assert.Equal(25 + 30 - 1 + 35, Combo.Height)
        Assert.Equal(24, Part("Box1").Top)
        Assert.Equal(30, Part("LblDrop").Height)
        Assert.Equal(53, List.Top)

        ' Each style property reaches the matching part of every column, checked here on both
        ' columns.
        Combo.HeaderBackColor = Color.Yellow
        Combo.BoxForeColor = Color.Red
        Combo.BoxBorderStyle = BorderStyle.None
        Combo.ListBackColor = Color.Azure
        Assert.Equal(Color.Yellow, Part("Hdr1").BackColor)
        Assert.Equal(Color.Red, Part("Box0").ForeColor)
        Assert.Equal(Color.Red, Part("Box1").ForeColor)
        Assert.Equal(BorderStyle.None, CType(Part("Box1"), Label).BorderStyle)
        Assert.Equal(Color.Azure, List.BackColor)
    End Sub

    <Fact>
    Public Sub Font_ListFollowsControlStyleUnlessAlwaysRegular()
        ' The list font follows the control's font, bold included, until ListFontStyle is
        ' AlwaysRegular.
        Combo.Font = New Font(Combo.Font, FontStyle.Bold)
        Assert.True(List.Font.Bold)
        Combo.ListFontStyle = MCCB.MCCB.LFStyle.AlwaysRegular
        Assert.False(List.Font.Bold)
    End Sub

    <Fact>
    Public Sub LayerOrder_MovesAmongFormControlsAndAppliesOnLoad()
        Host.Controls.Add(New Button)
        ' Combo was added first, at index 0; SendToBack moves it to index 1 and Normal back to 0.
        Combo.LayerOrder = MCCB.MCCB.LayOrder.SendToBack
        Assert.Equal(1, Host.Controls.GetChildIndex(Combo))
        Combo.LayerOrder = MCCB.MCCB.LayOrder.Normal
        Assert.Equal(0, Host.Controls.GetChildIndex(Combo))

        Using other As New Form, late As New MCCB.MCCB
            ' Set before the control is on a form, BringToFront takes effect only once the form is
            ' shown.
            late.LayerOrder = MCCB.MCCB.LayOrder.BringToFront
            other.Controls.AddRange({New Button, late})
            Assert.Equal(1, other.Controls.GetChildIndex(late))
            other.Show()
            Assert.Equal(0, other.Controls.GetChildIndex(late))
        End Using
    End Sub

    <Fact>
    Public Sub Size_OutsideResizeIsUndone()
        FillThreeRows()
        ' Sizes set from outside are undone: the height returns to 38 collapsed or 90 with the
        ' list open.
        Combo.Height = 200
        Assert.Equal(38, Combo.Height)
        Combo.DropDown()
        Combo.Size = New Size(300, 10)
        Assert.Equal(38 + 52, Combo.Height)
    End Sub
End Class
