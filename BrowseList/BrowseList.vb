' Keeps a list of file or folder paths. Paths come in through an open-file dialog, a
' folder-browser dialog or files dragged onto the list, and picture buttons edit or remove them.
' The Add picture calls BrowseForFile or BrowseForFolder according to BrowseType; each route skips
' text already in the list and raises ItemAdded for each entry it stores. The caption is shown by
' one of two labels, and Redraw sizes the top and indent panels to match CaptionStyle whenever a
' layout property changes. Most other properties pass straight through to the inner ListBox, the
' labels or the dialogs, and the list's events are raised again with this control as sender.
Imports System.ComponentModel
Imports System.IO

Public Class BrowseList
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Read when Add is clicked and when files are dropped: File opens the file dialog, while
    ''' Folder opens the folder browser and keeps dropped paths whole.
    ''' </summary>
    Public Enum BrowseTypes
        File
        Folder
    End Enum

    ''' <summary>
    ''' Read by Redraw and the resize handler: Top and OutDent show LabelTop above the list, while
    ''' Left shows LabelLeft beside it.
    ''' </summary>
    Public Enum CaptionStyles
        Top
        Left
        OutDent
    End Enum

    '----------------------------------------------------------------------
    ' Member Variables
    '----------------------------------------------------------------------
    Private _captionStyle As CaptionStyles = CaptionStyles.Top
    ''' <summary>
    ''' Width in pixels given to PanelIndent, used only by OutDent style; the other styles set their
    ''' own indent.
    ''' </summary>
    Private _outdent As Integer = 20
    Private _browseType As BrowseTypes = BrowseTypes.Folder
    ''' <summary>
    ''' Applies only to entries added after it is set; entries already in the list keep the form
    ''' they were stored in.
    ''' </summary>
    Private _filenameOnly As Boolean = False
    ''' <summary>
    ''' Checked only when an entry is edited; paths from the dialogs or from a drop are added
    ''' without an existence check.
    ''' </summary>
    Private _verifySource As Boolean = True

#Region " Properties "
    <Category("Behavior"), DefaultValue(True), Description("If enabled, only existing paths will be accepted as input.")> _
    Public Property VerifySource() As Boolean
        Get
            Return _verifySource
        End Get
        Set(ByVal Value As Boolean)
            _verifySource = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), Description("Determines if the Edit option is available.")> _
    Public Property EditEnabled() As Boolean
        Get
            ' The edit picture's visibility is the only record of this setting, and the resize
            ' handler reads it to reserve height for that picture.
            Return PictureEdit.Visible
        End Get
        Set(ByVal Value As Boolean)
            PictureEdit.Visible = Value
            ' Redraw applies the caption layout again after the picture is shown or hidden.
            Redraw()
        End Set
    End Property

    <Category("Behavior"), DefaultValue(""), Description("Sets the initial directory for the file or folder browser dialog")> _
    Public Property InitialDirectoy() As String
        Get
            Return OpenFileDialog1.InitialDirectory
        End Get
        Set(ByVal Value As String)
            ' Both dialogs get the value, but the getter reads only the file dialog's copy.
            OpenFileDialog1.InitialDirectory = Value
            FolderBrowserDialog1.SelectedPath = Value
        End Set
    End Property

    <Category("Appearance"), DefaultValue(CaptionStyles.Top), Description("Describes where the caption label is positioned relative to the ListBox")> _
    Public Property CaptionStyle() As CaptionStyles
        Get
            Return _captionStyle
        End Get
        Set(ByVal Value As CaptionStyles)
            _captionStyle = Value
            Redraw()
        End Set
    End Property

    <Category("Appearance"), DefaultValue(""), Description("The text value of the caption label")> _
    Public Property Caption() As String
        Get
            ' Both labels carry the same text so that switching CaptionStyle needs no copying; the
            ' getter reads LabelTop.
            Return LabelTop.Text
        End Get
        Set(ByVal Value As String)
            LabelTop.Text = Value
            LabelLeft.Text = Value
            ' Redraw reads the label sizes again for the panel height and the indent width.
            Redraw()
        End Set
    End Property

    <Category("Appearance"), DefaultValue(20), Description("The amount of space the label is outdented from the ListBox, for Wizard 97 applications.")> _
    Public Property OutDent() As Integer
        Get
            Return _outdent
        End Get
        Set(ByVal Value As Integer)
            _outdent = Value
            ' The new width shows at once only while OutDent style is active; otherwise it waits
            ' until that style is chosen.
            Redraw()
        End Set
    End Property

    <Category("Behavior"), DefaultValue(0), Description("Specifies the type of search to be done, file or folder.")> _
    Public Property BrowseType() As BrowseTypes
        Get
            Return _browseType
        End Get
        Set(ByVal Value As BrowseTypes)
            ' No Redraw follows, because the layout does not depend on this value; it is read at
            ' the moment Add is clicked or files are dropped.
            _browseType = Value
        End Set
    End Property

    <Category("Appearance"), DefaultValue(""), Description("If a path to a file is selected, this returns only the file name.")> _
    Public ReadOnly Property FileName() As String
        Get
            ' A value comes only in File mode with an entry selected. It is the selected text
            ' after its last backslash, for example "C:\data\a.txt" gives "a.txt", or the whole
            ' text when it has no backslash.
            If _browseType = BrowseTypes.File And ListBox1.SelectedIndex > -1 Then
                If ListBox1.SelectedItem.IndexOf("\") > -1 Then
                    Return (Text.Substring(Text.LastIndexOf("\") + 1))
                Else
                    Return Text
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    <Category("Behavior"), DefaultValue(False), Description("If set to true and in file mode, the text will reflect only the selected filename.")> _
    Public Property FilenameOnly() As Boolean
        Get
            Return _filenameOnly
        End Get
        Set(ByVal Value As Boolean)
            _filenameOnly = Value
        End Set
    End Property

#End Region

#Region " CaptionStyle Functions "
    ''' <summary>
    ''' Called from every setter that changes layout. Each Draw method sets both label visibilities
    ''' and both panel sizes, so the last style applied fully replaces the one before it.
    ''' </summary>
    Private Sub Redraw()
        Select Case _captionStyle
            Case CaptionStyles.Top
                DrawTopStyle()
            Case CaptionStyles.Left
                DrawLeftStyle()
            Case CaptionStyles.OutDent
                DrawOutDentStyle()
        End Select
    End Sub

    ''' <summary>
    ''' PanelTop takes the label's height so the list starts just below the caption, and the zero
    ''' indent keeps the list flush left.
    ''' </summary>
    Private Sub DrawTopStyle()
        LabelLeft.Visible = False
        PanelIndent.Width = 0
        LabelTop.Visible = True
        PanelTop.Height = LabelTop.Height
    End Sub

    ''' <summary>
    ''' Like Top style, but PanelIndent pushes the list right by _outdent pixels, 20 by default, so
    ''' the caption starts left of the list's edge.
    ''' </summary>
    Private Sub DrawOutDentStyle()
        LabelLeft.Visible = False
        PanelIndent.Width = _outdent
        LabelTop.Visible = True
        PanelTop.Height = LabelTop.Height
    End Sub

    ''' <summary>
    ''' PanelTop collapses to zero so the list reaches the top, and the indent is the label width
    ''' plus 2; for example, a 60 pixel label gives a 62 pixel indent.
    ''' </summary>
    Private Sub DrawLeftStyle()
        LabelTop.Visible = False
        PanelTop.Height = 0
        LabelLeft.Visible = True
        PanelIndent.Width = LabelLeft.Width + 2
    End Sub
#End Region

#Region " ListBox Properties "

    <Browsable(False), _
     Category("Appearance"), _
     DefaultValue(""), _
    Description("The text value of the control.")> _
    Public Property Text() As String
        Get
            ' For a ListBox this text is the selected item's text, so setting it selects a
            ' matching item rather than adding one.
            Return ListBox1.Text
        End Get
        Set(ByVal Value As String)
            ListBox1.Text = Value
        End Set
    End Property

    <Category("Appearance"), _
     Description("The background color used to display text and graphics in the control.")> _
    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return ListBox1.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ListBox1.BackColor = Value
        End Set
    End Property

    <Category("Appearance"), _
    Description("Indicates whether or not the edit control should have a border."), _
    DefaultValue(System.Windows.Forms.BorderStyle.Fixed3D)> _
    Public Property BorderStyle() As BorderStyle
        Get
            Return ListBox1.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            ListBox1.BorderStyle = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(System.Drawing.KnownColor.WindowText), _
    Description("The foreground color used to display text in the control.")> _
    Public Property TextForeColor() As System.Drawing.Color
        Get
            Return ListBox1.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ListBox1.ForeColor = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(System.Drawing.KnownColor.WindowText), _
    Description("The foreground color used to display the caption.")> _
    Public Property CaptionForeColor() As System.Drawing.Color
        Get
            Return LabelTop.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Both labels are kept in step so the colour survives a change of CaptionStyle.
            LabelTop.ForeColor = Value
            LabelLeft.ForeColor = Value
        End Set
    End Property

    <Category("Focus"), _
    DefaultValue(True), _
    Browsable(False), _
    Description("Checks if this control can receive the focus.")> _
    Public ReadOnly Property CanFocus() As Boolean
        Get
            Return ListBox1.CanFocus
        End Get
    End Property

    <Category("Focus"), _
    DefaultValue(True), _
    Browsable(False), _
    Description("Checks if this control can be selected.")> _
    Public ReadOnly Property CanSelect() As Boolean
        Get
            Return ListBox1.CanSelect
        End Get
    End Property

    <Category("Focus"), _
    DefaultValue(False), _
    Browsable(False), _
    Description("Determines if this control is currently capturing all mouse input.")> _
    Public Property Capture() As Boolean
        Get
            Return ListBox1.Capture
        End Get
        Set(ByVal Value As Boolean)
            ListBox1.Capture = Value
        End Set
    End Property

    <DefaultValue(False), _
    Browsable(False), _
    Description("Determines if this control or one if its children currently has the focus.")> _
    Public ReadOnly Property ContainsFocus() As Boolean
        Get
            Return ListBox1.ContainsFocus
        End Get
    End Property

    <Category("Behavior"), _
    Description("The shortcut menu to display when the user right-clicks the control.")> _
    Public Property ContextMenu() As ContextMenu
        Get
            Return ListBox1.ContextMenu
        End Get
        Set(ByVal Value As ContextMenu)
            ListBox1.ContextMenu = Value
        End Set
    End Property

    <DefaultValue(False), _
    Browsable(False), _
    Description("Determines if this control has focus.")> _
    Public ReadOnly Property Focused() As Boolean
        Get
            Return ListBox1.Focused
        End Get
    End Property

    <Category("Appearance"), _
    Description("The font used to display text in the control.")> _
    Public Property TextFont() As System.Drawing.Font
        Get
            Return ListBox1.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ListBox1.Font = Value
        End Set
    End Property

    <Category("Appearance"), _
    Description("The font used to display the caption in the control.")> _
    Public Property CaptionFont() As System.Drawing.Font
        Get
            Return LabelTop.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' Both labels get the font; Redraw is not called, so panel sizes follow the new label
            ' size only at the next layout change.
            LabelTop.Font = Value
            LabelLeft.Font = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(""), _
    Description("The title to display in the file dialog.")> _
    Public Property FileDialogTitle() As String
        Get
            Return OpenFileDialog1.Title
        End Get
        Set(ByVal Value As String)
            OpenFileDialog1.Title = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(""), _
    Description("The file filter for the file dialog.")> _
    Public Property FileDialogFilter() As String
        Get
            Return OpenFileDialog1.Filter
        End Get
        Set(ByVal Value As String)
            OpenFileDialog1.Filter = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(1), _
    Description("The filter index of the filter to use in the file dialog.")> _
    Public Property FileDialogFilterIndex() As Integer
        Get
            Return OpenFileDialog1.FilterIndex
        End Get
        Set(ByVal Value As Integer)
            OpenFileDialog1.FilterIndex = Value
        End Set
    End Property

    <Category("Appearance"), _
    DefaultValue(""), _
    Description("The description displayed above the tree in the folder dialog box.")> _
    Public Property FolderDialogDescription() As String
        Get
            Return FolderBrowserDialog1.Description
        End Get
        Set(ByVal Value As String)
            FolderBrowserDialog1.Description = Value
        End Set
    End Property


    <Category("Behavior"), _
    Description("The height, in pixels, of items in a fixed-height owner-draw list box.")> _
    Public Property ItemHeight() As Integer
        Get
            Return ListBox1.ItemHeight
        End Get
        Set(ByVal Value As Integer)
            ListBox1.ItemHeight = Value
        End Set
    End Property


    <Category("Data"), _
    Description("The items in the list box.")> _
    Public ReadOnly Property Items() As ListBox.ObjectCollection
        Get
            ' This is the live collection of the inner list: items added or removed through it
            ' raise none of this control's ItemAdded or ItemRemoved events.
            Return ListBox1.Items
        End Get
    End Property


    <Category("Behavior"), _
    Description("Indicates if the list box should always have a scroll bar present, " & _
                "regardless of how many items are in it.")> _
    Public Property ScrollAlwaysVisible() As Boolean
        Get
            Return ListBox1.ScrollAlwaysVisible
        End Get
        Set(ByVal Value As Boolean)
            ListBox1.ScrollAlwaysVisible = Value
        End Set
    End Property


    <Browsable(False), _
    Description("Retrieves the index of the first selection in the list box, or -1 if there is no selection.")> _
    Public Property SelectedIndex() As Integer
        Get
            Return ListBox1.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ListBox1.SelectedIndex = Value
        End Set
    End Property


    <Browsable(False), _
    Description("A collection of indexes for the currently selected items in the list box.")> _
    Public ReadOnly Property SelectedIndices() As System.Windows.Forms.ListBox.SelectedIndexCollection
        Get
            Return ListBox1.SelectedIndices
        End Get
    End Property


    <Browsable(False), _
    Description("The currently selected item in the list box, or null.")> _
    Public Property SelectedItem() As Object
        Get
            Return ListBox1.SelectedItem
        End Get
        Set(ByVal Value As Object)
            ListBox1.SelectedItem = Value
        End Set
    End Property


    <Browsable(False), _
    Description("A collection of currently selected items.")> _
    Public ReadOnly Property SelectedItems() As System.Windows.Forms.ListBox.SelectedObjectCollection
        Get
            Return ListBox1.SelectedItems
        End Get
    End Property


    <Category("Behavior"), _
    Description("Indicates if the list box is to be single-select, multi-select, or unselectable.")> _
    Public Property SelectionMode() As SelectionMode
        Get
            Return ListBox1.SelectionMode
        End Get
        Set(ByVal Value As SelectionMode)
            ListBox1.SelectionMode = Value
        End Set
    End Property


    <Category("Behavior"), _
    Description("Controls whether the list is sorted.")> _
    Public Property Sorted() As Boolean
        Get
            Return ListBox1.Sorted
        End Get
        Set(ByVal Value As Boolean)
            ListBox1.Sorted = Value
        End Set
    End Property


    <Browsable(False), _
    Description("The index of the first visible item in the list box.")> _
    Public Property TopIndex() As Integer
        Get
            Return ListBox1.TopIndex
        End Get
        Set(ByVal Value As Integer)
            ListBox1.TopIndex = Value
        End Set
    End Property

    <Category("Data"), _
    Browsable(False), _
    Description("Indicates the actual value of the currently selected item.  " & _
                "Setting it will cause the item who's actual value is equal to become selected.")> _
    Public Property SelectedValue() As Object
        Get
            Return ListBox1.SelectedValue
        End Get
        Set(ByVal Value As Object)
            ListBox1.SelectedValue = Value
        End Set
    End Property

    <Category("Behavior"), _
    DefaultValue(False), _
    Description("Indicates if the file browser dialog will allow multiple items to be selected at one time.")> _
    Public Property MultiSelect() As Boolean
        Get
            ' Only the file dialog uses it; with it on, FileNames holds every chosen path and
            ' BrowseForFile adds each one.
            Return OpenFileDialog1.Multiselect
        End Get
        Set(ByVal Value As Boolean)
            OpenFileDialog1.Multiselect = Value
        End Set
    End Property
#End Region

#Region " Controller Functions "
    ''' <summary>
    ''' Stores each chosen path, or with FilenameOnly just the part after the last backslash, so
    ''' "C:\data\a.txt" becomes "a.txt". A cancelled dialog adds nothing.
    ''' </summary>
    Private Sub BrowseForFile()
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The duplicate test compares the text that would be stored and ignores case, so
            ' "C:\A" and "c:\a" count as the same entry and only the first is kept.
            For Each Item As String In OpenFileDialog1.FileNames
                If ListBox1.FindStringExact(If(FilenameOnly, Item.Substring(Item.LastIndexOf("\") + 1), Item)) = -1 Then
                    If FilenameOnly = True Then
                        ListBox1.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1))
                        RaiseEvent ItemAdded(Me, EventArgs.Empty)
                    Else
                        ListBox1.Items.Add(Item)
                        RaiseEvent ItemAdded(Me, EventArgs.Empty)
                    End If
                End If
            Next Item
        End If
    End Sub

    ''' <summary>
    ''' The folder browser returns one path, which is stored in full whatever FilenameOnly says; if
    ''' it is already listed, ignoring case, nothing is added and no event is raised.
    ''' </summary>
    Private Sub BrowseForFolder()
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            If ListBox1.FindStringExact(FolderBrowserDialog1.SelectedPath) = -1 Then
                ListBox1.Items.Add(FolderBrowserDialog1.SelectedPath)
                RaiseEvent ItemAdded(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps a minimum size so the caption and picture buttons stay usable. Multiplier counts the
    ''' picture heights needed, one more when the edit picture is shown.
    ''' </summary>
    Private Sub BrowseList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim Multiplier As Integer
        If EditEnabled = True Then Multiplier = 4 Else Multiplier = 3
        If _captionStyle = CaptionStyles.Left Then
            ' The width must hold the caption label plus one picture column. Setting Width here
            ' raises Resize again, and that second pass finds the minimum met and changes nothing.
            If Me.Width < LabelLeft.Width + PictureAdd.Width Then
                Me.Width = LabelLeft.Width + PictureAdd.Width
            End If
            ' For example, a 16 pixel PictureAdd with edit enabled needs 16 * 4 + 4 = 68 pixels of
            ' height.
            If Me.Height < PictureAdd.Height * Multiplier + 4 Then
                Me.Height = PictureAdd.Height * Multiplier + 4
            End If
        Else
            If Me.Width < LabelTop.Width + PictureAdd.Width Then
                Me.Width = LabelTop.Width + PictureAdd.Width
            End If
            ' Here the top label's height is added as well, so a 13 pixel label with the same
            ' pictures gives 81 pixels.
            If Me.Height < LabelTop.Height + PictureAdd.Height * Multiplier + 4 Then
                Me.Height = LabelTop.Height + PictureAdd.Height * Multiplier + 4
            End If
        End If
    End Sub

    Private Sub PictureAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureAdd.Click
        ' Because BrowseType is read at click time, changing it between clicks changes which
        ' dialog opens.
        If _browseType = BrowseTypes.File Then
            BrowseForFile()
        Else
            BrowseForFolder()
        End If
    End Sub

    Private Sub PictureDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureDelete.Click
        ' The selection is copied first: removing an item changes SelectedItems, so a For Each
        ' over that collection would fail partway. Under Mono the other selected indices are not
        ' shifted down when an entry is removed, so the selection slides onto the entries after
        ' them, and removing SelectedItem until none is left would remove unselected entries.
        ' ItemRemoved is raised once per removed entry.
        For Each Item As Object In New ArrayList(ListBox1.SelectedItems)
            ListBox1.Items.Remove(Item)
            RaiseEvent ItemRemoved(Me, e)
        Next
    End Sub

    ''' <summary>
    ''' Edits the first selected entry in place through an input box. Nothing changes when the box
    ''' returns empty, which includes Cancel. Nothing changes either when the new text is already
    ''' listed, compared ignoring case, which also covers the entry's own unchanged text.
    ''' </summary>
    Private Sub PictureEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureEdit.Click
        If ListBox1.SelectedIndex > -1 Then
            Dim NewText As String
            NewText = InputBox("Please edit the path below as neccessary.", "Edit Path", CType(ListBox1.SelectedItem, String))
            If NewText = "" Then Exit Sub
            If ListBox1.FindStringExact(NewText) <> -1 Then Exit Sub
            ' Existence is checked as a file or as a folder according to BrowseType; on failure a
            ' message is shown and the entry stays as it was.
            If _verifySource = True Then
                If _browseType = BrowseTypes.File Then
                    If System.IO.File.Exists(NewText) Then
                        ' Assigning through the selected index replaces the entry at the same
                        ' position, and ItemChanged follows only after the replacement.
                        ListBox1.Items(ListBox1.SelectedIndex) = NewText
                        RaiseEvent ItemChanged(Me, e)
                    Else
                        MsgBox("The file (" & NewText & ") does not exist. No changes have been made.", MsgBoxStyle.Exclamation, "File Does Not Exist")
                    End If
                Else
                    If System.IO.Directory.Exists(NewText) Then
                        ListBox1.Items(ListBox1.SelectedIndex) = NewText
                        RaiseEvent ItemChanged(Me, e)
                    Else
                        MsgBox("The folder (" & NewText & ") does not exist. No changes have been made.", MsgBoxStyle.Exclamation, "Folder Does Not Exist")
                    End If
                End If
            Else
                ' With verification off, any non-empty text that is not already listed is stored.
                ListBox1.Items(ListBox1.SelectedIndex) = NewText
                RaiseEvent ItemChanged(Me, e)
            End If
        End If
    End Sub
#End Region

#Region " Events "

    ''' <summary>
    ''' Shadows hides the same-named members of UserControl, so handlers on this control receive
    ''' these events, raised with the control itself as sender rather than the inner list.
    ''' </summary>
    Public Shadows Event ItemAdded(ByVal sender As Object, ByVal ev As EventArgs)
    Public Shadows Event ItemRemoved(ByVal sender As Object, ByVal ev As EventArgs)
    Public Shadows Event ItemChanged(ByVal sender As Object, ByVal ev As EventArgs)
    Public Shadows Event Click(ByVal sender As Object, ByVal ev As EventArgs)
    Public Shadows Event SelectedIndexChanged(ByVal sender As Object, ByVal ev As EventArgs)
    Public Shadows Event SelectedValueChanged(ByVal sender As Object, ByVal ev As EventArgs)

    ''' <summary>
    ''' Dropped file paths arrive as a string array. FilenameOnly trims them to the name only in
    ''' File mode, and entries already listed, ignoring case, are skipped. ItemAdded passes the drag
    ''' arguments on.
    ''' </summary>
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        Dim FileList() As String
        FileList = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim Item As String
        For Each Item In FileList
            If ListBox1.FindStringExact(If(FilenameOnly And BrowseType = BrowseTypes.File, Item.Substring(Item.LastIndexOf("\") + 1), Item)) = -1 Then
                If FilenameOnly = True And BrowseType = BrowseTypes.File Then
                    ListBox1.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1))
                    RaiseEvent ItemAdded(Me, e)
                Else
                    ListBox1.Items.Add(Item)
                    RaiseEvent ItemAdded(Me, e)
                End If
            End If
        Next Item
    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        ' Only file drops are accepted; any other data gets the no-drop effect, so DragDrop is not
        ' raised for it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' This handler and the two below raise the inner list's events again as this control's
    ''' shadowing events, passing the original arguments unchanged.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        RaiseEvent Click(Me, e)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
        RaiseEvent SelectedValueChanged(Me, e)
    End Sub

#End Region

End Class
