''' <summary>
''' A multi-column drop-down picker: a row of header labels sits over a row of box labels that show
''' the selected row's values, and a ListView below them acts as the drop-down list. AddColumn
''' builds each header/box label pair and its matching ListView column, and names them "HdrN"/"BoxN"
''' so that RedrawControls, ShowSelectedItem and Clear can find them by name; AddRow then fills the
''' list. The list is shown or hidden only through height: ShowHideList sets _ShowList, and
''' MCCB_Resize sizes the control from the item count. A selection can come from a click in the
''' list, from SelectedIndex or from FindNextItem; each path sets _SelectedIndex and copies the row
''' into the boxes, and only the list path raises ItemSelectionChanged. Columns must be added before
''' rows, because AddRow rejects rows with more values than there are columns.
''' </summary>
Public Class MCCB
    Private _MaxItemsDisp As Integer = 8
    Private _HeaderHeight As Byte = 19
    Private _HeaderBackColor As Color = Drawing.Color.WhiteSmoke
    Private _HeaderForeColor As Color = Drawing.Color.Black
    Private _HeaderBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Private _BoxHeight As Byte = 20
    Private _BoxBackColor As Color = Drawing.Color.White
    Private _BoxForeColor As Color = Drawing.Color.MediumBlue
    Private _BoxBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Private _ListBackColor As Color = Drawing.Color.White
    Private _ListForeColor As Color = Drawing.Color.Black
    Private _ListBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Private _ListFontStyle As Byte = LFStyle.SameAsControl 'VB6 behaviour
    Private _LayerOrder As Byte = LayOrder.Normal 'Same as VB6 behaviour
    ''' <summary>
    ''' -1 means nothing is selected; code that selects a row clears the old row's Selected flag
    ''' only when this is 0 or more.
    ''' </summary>
    Private _SelectedIndex As Integer = -1 'No Selection
    ''' <summary>
    ''' _ColumnCount is the number of columns added, while _ColumnIndex is the last column's index;
    ''' _ColumnIndex stays 0 before any column exists, so loops over 0 to _ColumnIndex still reach
    ''' Hdr0 and Box0.
    ''' </summary>
    Private _ColumnCount As Integer = 0
    Private _ColumnIndex As Integer = 0
    ''' <summary>
    ''' Left edge for the next added column and for the drop arrow; the control is made 20 pixels
    ''' wider than this.
    ''' </summary>
    Private _TotalWidth As Integer = 99
    Private _LeftLocation As Integer = 0
    Private _ItemsCount As Integer = 0 'No Items in List
    ''' <summary>
    ''' With the defaults this is 19 + 20 - 1 = 38, because the box row starts one pixel inside the
    ''' header so their borders overlap; RedrawControls recomputes it.
    ''' </summary>
    Private _Me_MinHeight As Integer = _HeaderHeight + _BoxHeight - 1
    Private _ListHeight As Integer = 0 'Dont Show List
    Private _ShowList As Boolean = False 'No Specific Request to show List
    ''' <summary>
    ''' The next three fields hold FindNextItem's state between calls: the last column searched, the
    ''' last search string, and the row the last search stopped at (-1 after a pass found nothing).
    ''' </summary>
    Private _FNIlastIdx As Integer = -1
    Private _FNIlastStr As String = ""
    Private _FNI_iFrom As Integer = -1
    Private _Error As String = "Error"

    '--------------------------------START & UserControl FORM EVENTS-------------------------------
    Private Sub MCCB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the layer order chosen before the control loaded.
        If _LayerOrder = LayOrder.BringToFront Then
            Me.BringToFront()
        ElseIf _LayerOrder = LayOrder.SendToBack Then
            Me.SendToBack()
        End If
    End Sub

    Private Sub MCCB_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each list row is taken as 17 pixels plus 1 for the border, capped at _MaxItemsDisp rows:
        ' 3 items give 52, and 20 items with the cap of 8 give 8 * 17 + 1 = 137.
        If _ShowList And _ItemsCount > 0 Then
            _ListHeight = Math.Min(_ItemsCount, _MaxItemsDisp) * 17 + 1
        Else
            _ListHeight = 0
        End If
        ' The list hangs below the header and box rows, so the control grows by exactly the list
        ' height.
        Me.Height = _Me_MinHeight + _ListHeight
        MyLV.Height = _ListHeight
    End Sub

    ''' <summary>
    ''' Also called directly by the ListFontStyle setter with Nothing arguments, which the body
    ''' never reads.
    ''' </summary>
    Private Sub MCCB_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' A _ListFontStyle of SameAsControl copies the control's font style into the list.
        ' Otherwise the list uses the same font with Regular style.
        MyLV.Font = New Drawing.Font(Me.Font, If(_ListFontStyle = LFStyle.SameAsControl, Me.Font.Style, FontStyle.Regular))
    End Sub
    '-------------------------------END & UserControl FORM EVENTS---------------------------------

    '--------------------------------START & PROPERTIES (Styling)----------------------------------
    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Maximum Items Displayed by the List")> _
    Public Property MaxItemsDisp() As Byte
        Get
            Return _MaxItemsDisp
        End Get
        Set(ByVal value As Byte)
            ' Opens the list so that the new height limit takes effect at once.
            _MaxItemsDisp = value
            ShowHideList(True)
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Height of the Column Header(s)")> _
    Public Property HeaderHeight() As Byte
        Get
            Return _HeaderHeight
        End Get
        Set(ByVal value As Byte)
            _HeaderHeight = value
            ' RedrawControls re-lays out every label and the list, and also returns the control to
            ' its closed height.
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Height of the Box(es)")> _
    Public Property BoxHeight() As Byte
        Get
            Return _BoxHeight
        End Get
        Set(ByVal value As Byte)
            _BoxHeight = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Back Color of the Column Header(s)")> _
    Public Property HeaderBackColor() As Drawing.Color
        Get
            Return _HeaderBackColor
        End Get
        Set(ByVal value As Drawing.Color)
            _HeaderBackColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Fore Color of the Column Header(s)")> _
    Public Property HeaderForeColor() As Drawing.Color
        Get
            Return _HeaderForeColor
        End Get
        Set(ByVal value As Drawing.Color)
            _HeaderForeColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Back Color of the Box(es)")> _
    Public Property BoxBackColor() As Drawing.Color
        Get
            Return _BoxBackColor
        End Get
        Set(ByVal value As Drawing.Color)
            _BoxBackColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Fore Color of the Box(es)")> _
    Public Property BoxForeColor() As Drawing.Color
        Get
            Return _BoxForeColor
        End Get
        Set(ByVal value As Drawing.Color)
            _BoxForeColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Back Color of the List")> _
    Public Property ListBackColor() As Drawing.Color
        Get
            Return _ListBackColor
        End Get
        Set(ByVal value As Drawing.Color)
            _ListBackColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Fore Color of the List")> _
    Public Property ListForeColor() As Drawing.Color
        Get
            Return _ListForeColor
        End Get
        Set(ByVal value As Drawing.Color)
            _ListForeColor = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Border Style of the Column Header(s)")> _
    Public Property HeaderBorderStyle() As BorderStyle
        Get
            Return _HeaderBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            _HeaderBorderStyle = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Border Style of the Box(es)")> _
    Public Property BoxBorderStyle() As BorderStyle
        Get
            Return _BoxBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            _BoxBorderStyle = value
            RedrawControls()
        End Set
    End Property

    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Border Style of the List")> _
    Public Property ListBorderStyle() As BorderStyle
        Get
            Return _ListBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            _ListBorderStyle = value
            RedrawControls()
        End Set
    End Property

    Public Enum LFStyle
        SameAsControl
        AlwaysRegular
    End Enum
    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Action in List when Control's Font changes to Bold")> _
    Public Property ListFontStyle() As LFStyle
        Get
            Return _ListFontStyle
        End Get
        Set(ByVal value As LFStyle)
            _ListFontStyle = value
            ' Reapplies the list font under the new style rule without waiting for a font change.
            MCCB_FontChanged(Nothing, Nothing)
        End Set
    End Property

    Public Enum LayOrder
        Normal
        BringToFront
        SendToBack
    End Enum
    <System.ComponentModel.Category("_MCCB specifics"), _
    System.ComponentModel.Description("Control's Layer Order Action")> _
    Public Property LayerOrder() As LayOrder
        Get
            Return _LayerOrder
        End Get
        Set(ByVal value As LayOrder)
            ' Normal undoes the earlier action: coming from SendToBack it brings the control to
            ' front, and coming from BringToFront it sends it back.
            If value = LayOrder.BringToFront Or (value = LayOrder.Normal And _LayerOrder = LayOrder.SendToBack) Then
                Me.BringToFront()
            ElseIf value = LayOrder.SendToBack Or (value = LayOrder.Normal And _LayerOrder = LayOrder.BringToFront) Then
                Me.SendToBack()
            End If
            ' Stored only after the checks above, because the Normal case depends on the previous
            ' value.
            _LayerOrder = value
        End Set
    End Property
    '---------------------------------------END & PROPERTIES (Styling)------------------------------

    '----------------------START & PROPERTIES (Items Selection / Specification)--------------------
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedIndex() As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' An out-of-range value shows a message and leaves the current selection unchanged;
            ' with no items, every value of 0 or more fails and the message reads "Last Index =
            ' -1".
            If value < 0 Then
                MsgNoNeg("Index")
                Exit Property
            End If

            If value >= _ItemsCount Then
                MsgBox("Last Index = " & (_ItemsCount - 1).ToString, MsgBoxStyle.Critical, _Error)
                Exit Property
            End If

            ' The old row is deselected first so that only one row in the list stays marked.
            If _SelectedIndex >= 0 Then MyLV.Items(_SelectedIndex).Selected = False 'De-Select previous SelectedIndex
            _SelectedIndex = value
            MyLV.Items(_SelectedIndex).Selected = True 'Select new SelectedIndex
            ShowSelectedItem()
            ' Picking a row in code closes the list, as a click in the list does.
            ShowHideList(False)
        End Set
    End Property
    '-----------------------END & PROPERTIES (Items Selection / Specification)---------------------

    '---------------------------START & METHODS & RELATED EVENT (MCCB Related)--------------------
    Public Sub AddColumn(ByVal Width As Integer, ByVal Text As String, _
                         Optional ByVal Align As HorizontalAlignment = HorizontalAlignment.Left)
        Dim lvHdr, lvBox As Label
        Dim lvTextAlign As ContentAlignment
        ' The column's HorizontalAlignment is used as given for the ListView column, and its label
        ' equivalent is used for the header and box labels.
        Select Case Align
            Case HorizontalAlignment.Right
                ' The list's HorizontalAlignment is turned into label alignment.
                lvTextAlign = ContentAlignment.MiddleRight
            Case HorizontalAlignment.Center
                lvTextAlign = ContentAlignment.MiddleCenter
            Case Else
                lvTextAlign = ContentAlignment.MiddleLeft
        End Select

        ' Layout is suspended while widths and positions change, and resumed after the labels are
        ' added.
        Me.SuspendLayout()
        _ColumnCount = _ColumnCount + 1
        _ColumnIndex = _ColumnCount - 1
        ' The first column reuses the existing Hdr0, Box0 and lvCol0. Example: AddColumn(100) then
        ' AddColumn(80) gives _TotalWidth 99 and list width 119, then second labels at Left 99,
        ' list column width 79, list width 198, _TotalWidth 178 and a control width of 198.
        If _ColumnCount = 1 Then
            lvHdr = Me.Hdr0
            lvBox = Me.Box0
            MyLV.Width = Width + 19
            lvCol0.Width = Width - 3
            _TotalWidth = Width - 1
            Me.BackColor = Drawing.Color.Transparent
        Else
            'Create new Hdr & Box and add columns to MyLV
            lvHdr = New Label
            ' These names must follow the "Hdr"/"Box" plus index pattern, because the other
            ' methods find the labels with Me.Controls by name.
            lvHdr.Name = "Hdr" & _ColumnIndex.ToString
            ' Each new column starts one pixel left of the previous label's right edge, so
            ' adjacent borders overlap.
            lvHdr.Left = _TotalWidth

            lvBox = New Label
            lvBox.Name = "Box" & _ColumnIndex.ToString
            lvBox.Left = _TotalWidth

            MyLV.Columns.Add(New ColumnHeader) 'Column(s) only added to the ListView
            MyLV.Columns(_ColumnIndex).Name = "lvCol" & _ColumnIndex.ToString
            MyLV.Columns(_ColumnIndex).Text = ""
            ' Math.Max keeps the column width from going negative when Width is 0.
            MyLV.Columns(_ColumnIndex).Width = Math.Max(Width - 1, 0)
            MyLV.Columns(_ColumnIndex).TextAlign = Align
            MyLV.Width += Width - 1
            _TotalWidth += Width - 1
        End If

        lvHdr.Width = Width
        lvHdr.Text = Text
        lvHdr.TextAlign = lvTextAlign

        lvBox.Width = Width
        lvBox.Text = ""
        lvBox.TextAlign = lvTextAlign

        LblDrop.Left = _TotalWidth
        LblDrop.Height = _BoxHeight

        ' Only labels created here are added; the first column's labels are already in Controls.
        If _ColumnCount > 1 Then Me.Controls.AddRange(New Control() {lvBox, lvHdr})
        Me.ResumeLayout(True) 'Stop Drop-down arrow from standing out!!!
        ' Applies the current colours, borders and heights to the new labels and resizes the
        ' control to the new total width.
        RedrawControls()
    End Sub

    Public Function AddRow(ByVal SubItems As System.Array) As Boolean
        Dim RowAdded As Boolean = False
        ' Fewer values than columns are accepted; ShowSelectedItem and GetSubItems show the
        ' missing ones as "".
        If SubItems.Length > _ColumnIndex + 1 Then
            MsgBox("SubItems (" & SubItems.Length.ToString & _
                   ") exceeds the number of Columns (" & (_ColumnIndex + 1).ToString & _
                   ")...", MsgBoxStyle.Critical, _Error)
            Return RowAdded
        End If

        Try
            ' The conversion needs a String array; any other array type fails here and ends in the
            ' Catch, so the function returns False.
            MyLV.Items.Add(New ListViewItem(CType(SubItems, String())))
            ' _ItemsCount is kept alongside MyLV.Items and is used for list height, bounds checks
            ' and search range.
            _ItemsCount += 1
            RowAdded = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, _Error)
        End Try
        Return RowAdded
    End Function

    'Following will take you to the next ocurrence of  SearchString in the Columns[ColumnIndex]
    'No Margin for Error.
    'It returns the SubItems when Item is found.
    Public Function FindNextItem(ByVal ColumnIndex As Integer, ByVal SearchString As String) As System.Array
        ' The result array has one slot per column; on invalid arguments it is returned with every
        ' slot empty.
        Dim SubItems(_ColumnIndex) As String

        If ColumnIndex < 0 Then
            MsgNoNeg("ColumnIndex")
            Return SubItems
        End If

        If ColumnIndex > _ColumnIndex Then
            MsgBox("Maximum ColumnIndex is " & _ColumnIndex.ToString & "...", _
                   MsgBoxStyle.Critical, _Error)
            Return SubItems
        End If

        ' Repeating the same column and string continues after the last hit. With matches at rows
        ' 2 and 5, the calls return row 2, then row 5, then Nothing with "No match...", and a
        ' fourth call returns row 2 again.
        If ColumnIndex = _FNIlastIdx And SearchString = _FNIlastStr Then
            _FNI_iFrom += 1
        Else
            _FNI_iFrom = 0
            _FNIlastIdx = ColumnIndex
            _FNIlastStr = SearchString
        End If

        If _FNI_iFrom < 0 Then
            Return SubItems
        End If

        Dim FoundPrev As Boolean = False
        Dim i As Integer
        For i = _FNI_iFrom To _ItemsCount - 1
            ' InStr with CompareMethod.Text does a case-insensitive substring match, and rows that
            ' have no value in this column are skipped.
            If ColumnIndex < MyLV.Items(i).SubItems.Count AndAlso InStr(MyLV.Items(i).SubItems(ColumnIndex).Text, _
            SearchString, CompareMethod.Text) > 0 Then
                FoundPrev = True
                If _SelectedIndex >= 0 Then MyLV.Items(_SelectedIndex).Selected = False 'De-Select previous SelectedIndex
                _SelectedIndex = i
                ' GetSubItems reads the row at _SelectedIndex, so that field must be set first.
                SubItems = CType(GetSubItems(), String())
                MyLV.Items(_SelectedIndex).Selected = True 'Select new SelectedIndex
                ShowSelectedItem()
                ' Unlike the SelectedIndex setter, a found item leaves the list open so the
                ' highlighted row can be seen.
                ShowHideList(True)
                Exit For 'Found Item
            End If
        Next
        ' After Exit For, i is the matching row; after a full loop, it equals _ItemsCount.
        _FNI_iFrom = i 'update for checking cases of same ColumnIndex & SearchString
        ' A failed search returns Nothing, while invalid arguments return the empty array, so
        ' callers must handle both results.
        If Not FoundPrev And i = _ItemsCount Then
            'if didnt find the Next one either, then system has looped and message generated;
            'the same call again starts over at row 0
            _FNI_iFrom = -1
            MsgBox("No match...", MsgBoxStyle.Information, "Info")
            Return Nothing
        End If
        Return SubItems
    End Function

    ''' <summary>
    ''' Clear removes rows but keeps the columns and their labels, blanking each box and closing the
    ''' list.
    ''' </summary>
    Public Sub Clear()
        MyLV.Items.Clear()
        _ItemsCount = 0
        _SelectedIndex = -1
        _FNIlastIdx = -1 'the next FindNextItem starts at row 0
        For i As Integer = 0 To _ColumnIndex
            Me.Controls("Box" & i.ToString).Text = ""
        Next
        ShowHideList(False)
    End Sub

    Public Sub DropDown()
        ShowHideList(True)
    End Sub

    ''' <summary>
    ''' Raised only when a row is picked in the list, with that row's values, one string per column.
    ''' </summary>
    Public Event ItemSelectionChanged(ByVal SubItems As System.Array)
    '-----------------------------END & METHODS & RELATED EVENT (MCCB Related)--------------------

    '-----------------------START & PRIVATE SUBS (MCCB Related)-----------------------------------
    Private Sub LblDrop_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles LblDrop.MouseHover
        Me.Cursor = Cursors.Hand
        ' The sender is LblDrop; BackColor is set through late binding on the Object.
        sender.BackColor = Drawing.Color.Orange
    End Sub

    Private Sub LblDrop_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles LblDrop.MouseLeave
        Me.Cursor = Cursors.Default
        sender.BackColor = Drawing.Color.WhiteSmoke
    End Sub

    Private Sub LblDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles LblDrop.Click
        ' The control at its minimum height means the list is closed, so a click opens it;
        ' otherwise the click closes it.
        ShowHideList(Me.Height <= _Me_MinHeight)
    End Sub

    Private Sub MyLV_ItemSelectionChanged(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
        Handles MyLV.ItemSelectionChanged
        ' Deselection events are ignored, so only the newly selected row updates the boxes and
        ' raises the event.
        If e.IsSelected Then
            _SelectedIndex = e.ItemIndex
            ShowSelectedItem()
            ShowHideList(False)
            RaiseEvent ItemSelectionChanged(GetSubItems)
        End If

        'Raise your own event with the selected SubItems(or for parent and child subitems)
    End Sub

    ''' <summary>
    ''' This is the single path for showing or hiding the list: it records the wish and lets
    ''' MCCB_Resize compute the height.
    ''' </summary>
    Private Sub ShowHideList(ByVal Show As Boolean)
        _ShowList = Show
        MCCB_Resize(Nothing, Nothing)
    End Sub

    Private Sub RedrawControls()
        Me.SuspendLayout()
        ' The list starts two pixels inside the box row (37 with the defaults), overlapping its
        ' bottom border.
        MyLV.Top = _HeaderHeight + _BoxHeight - 2
        MyLV.BackColor = _ListBackColor
        MyLV.ForeColor = _ListForeColor
        MyLV.BorderStyle = _ListBorderStyle
        For i As Integer = 0 To _ColumnIndex
            ' Every column's labels are found by name, so this needs Box0 to BoxN and Hdr0 to HdrN
            ' all to exist.
            With Me.Controls("Box" & i.ToString)
                .Top = _HeaderHeight - 1
                .Height = _BoxHeight
                .BackColor = _BoxBackColor
                .ForeColor = _BoxForeColor
                CType(Me.Controls("Box" & i.ToString), Label).BorderStyle = _BoxBorderStyle
            End With

            With Me.Controls("Hdr" & i.ToString)
                .Height = _HeaderHeight
                .BackColor = _HeaderBackColor
                .ForeColor = _HeaderForeColor
                CType(Me.Controls("Hdr" & i.ToString), Label).BorderStyle = _HeaderBorderStyle
            End With
        Next
        LblDrop.Top = _HeaderHeight - 1
        LblDrop.Height = _BoxHeight
        _Me_MinHeight = _HeaderHeight + _BoxHeight - 1
        ' When the size changes, Resize fires and MCCB_Resize adds the list height back if
        ' _ShowList is set.
        Me.Height = _Me_MinHeight '& ListHeight adjusted here
        ' The extra 20 pixels make room for the drop arrow placed at _TotalWidth.
        Me.Width = _TotalWidth + 20
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Needs a valid _SelectedIndex; every caller sets it before calling.
    ''' </summary>
    Private Sub ShowSelectedItem()
        For i As Integer = 0 To _ColumnIndex
            ' A row added with fewer values than columns shows its missing values as "".
            Me.Controls("Box" & i.ToString).Text = If(i < MyLV.Items(_SelectedIndex).SubItems.Count, _
                MyLV.Items(_SelectedIndex).SubItems(i).Text, "")
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh array with one value per column from the row at _SelectedIndex, so it can be
    ''' handed out through the event or from FindNextItem.
    ''' </summary>
    Private Function GetSubItems() As System.Array
        Dim SubItems(_ColumnIndex) As String
        For i As Integer = 0 To _ColumnIndex
            SubItems(i) = If(i < MyLV.Items(_SelectedIndex).SubItems.Count, MyLV.Items(_SelectedIndex).SubItems(i).Text, "")
        Next
        Return SubItems
    End Function

    ''' <summary>
    ''' Shared message for arguments that must not be negative, titled with _Error like the other
    ''' error boxes.
    ''' </summary>
    Private Sub MsgNoNeg(ByVal Prefx As String)
        MsgBox(Prefx & " cannot be negative...", MsgBoxStyle.Critical, _Error)
    End Sub
    '-----------------------END & PRIVATE SUBS (MCCB Related)-------------------------------------

End Class
