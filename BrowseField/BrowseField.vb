' A user control that pairs a caption label with a text box holding a file or folder path, plus a
' clickable picture that opens a file or folder dialog. Most properties forward straight to the
' inner text box, the two labels or the two dialogs, so the control keeps only four fields of its
' own: caption style, outdent, browse type and the filename-only flag. Setting CaptionStyle,
' Caption or OutDent calls Redraw, which shows one caption label and sizes the top and indent
' panels, while the Resize handler pins the control's height to fit label and text box. Path text
' arrives by typing, by a file drop or from a dialog, and each change passes through the text
' box's TextChanged handler, which may strip the directory before re-raising TextChanged to
' clients.
Option Strict On


Public Class BrowseField
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " TypeDefs "
    ''' <summary>
    ''' Same shape as the standard EventHandler; the shadowed TextChanged event below uses it, so
    ''' the sender clients receive is the inner text box rather than this control.
    ''' </summary>
    Public Delegate Sub TextChangedEventHandler(ByVal sender As Object, ByVal ev As System.EventArgs)

    ''' <summary>
    ''' Top shows LabelTop with no indent, OutDent shows LabelTop and widens PanelIndent to the
    ''' OutDent value, and Left hides LabelTop and widens PanelIndent to fit LabelLeft.
    ''' </summary>
    Public Enum CaptionStyles : Top : Left : OutDent : End Enum

    ''' <summary>
    ''' Chooses which dialog the picture click opens, and whether FileName and FilenameOnly have any
    ''' effect.
    ''' </summary>
    Public Enum BrowseTypes : File : Folder : End Enum

#End Region

#Region " Properties "

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Sets the initial directory for the file or folder browser dialog"), _
    ComponentModel.DefaultValue("")> _
    Public Property InitialDirectoy() As String
        Get
            ' Reads only the file dialog, so a folder picked later through the folder dialog is
            ' not reflected here even though the setter writes both dialogs.
            Return OpenFileDialog1.InitialDirectory
        End Get
        Set(ByVal Value As String)
            Me.OpenFileDialog1.InitialDirectory = Value
            Me.FolderBrowserDialog1.SelectedPath = value
        End Set

    End Property

    ''' <summary>
    ''' The initializer sets the field without running Redraw; the panel layout follows this value
    ''' only after a property setter calls Redraw.
    ''' </summary>
    Private _captionStyle As CaptionStyles = CaptionStyles.Top

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("Describes where the caption label is positioned relative to the textbox"), _
    ComponentModel.DefaultValue(CaptionStyles.Top)> _
    Public Property CaptionStyle() As CaptionStyles
        Get
            Return _captionStyle
        End Get
        Set(ByVal Value As CaptionStyles)
            _captionStyle = Value
            Me.Redraw()
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The text value of the caption label"), _
    ComponentModel.DefaultValue("")> _
    Public Property Caption() As String
        Get
            ' Only LabelTop is read, which is enough because the setter always writes the same
            ' text to both labels.
            Return Me.LabelTop.Text
        End Get
        Set(ByVal Value As String)
            ' Both labels get the text so a later style switch needs no copying; Redraw then
            ' resizes the panels from the labels' current Height and Width.
            Me.LabelTop.Text = value
            Me.LabelLeft.Text = value
            Me.Redraw()
        End Set
    End Property

    ''' <summary>
    ''' Pixel width given to PanelIndent, read only by DrawOutDentStyle.
    ''' </summary>
    Private _outdent As Integer = 20

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The amount of space the label is outdented from the textbox, for Wizard 97 applications."), _
    ComponentModel.DefaultValue(20)> _
    Public Property OutDent() As Integer
        Get
            Return _outdent
        End Get
        Set(ByVal Value As Integer)
            _outdent = value
            ' Redraw runs in every style, but only the OutDent style reads _outdent, so in Top or
            ' Left style the new value has no visible effect until the style is switched.
            Me.Redraw()
        End Set
    End Property

    Private _BrowseType As BrowseTypes = BrowseTypes.Folder

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Specifies the type of search to be done, file or folder."), _
    ComponentModel.DefaultValue(BrowseTypes.Folder)> _
    Public Property BrowseType() As BrowseTypes
        Get
            Return _BrowseType
        End Get
        Set(ByVal Value As BrowseTypes)
            ' No Redraw is needed; the value is read at the next picture click and in the FileName
            ' and TextChanged checks.
            _BrowseType = Value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("If a path to a file is selected, this returns only the file name."), _
    ComponentModel.DefaultValue("")> _
    Public ReadOnly Property FileName() As String
        Get
            ' Returns the text after the last backslash, e.g. "C:\dir\a.txt" gives "a.txt"; in
            ' folder mode, or when the text has no backslash, the result is an empty string.
            If _BrowseType = BrowseTypes.File And Me.Text.IndexOf("\") > -1 Then
                Return Me.Text.Substring(Text.LastIndexOf("\") + 1)
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Applied in the TextChanged handler; once the directory is stripped the text holds no
    ''' backslash, so FileName then returns an empty string.
    ''' </summary>
    Private _FilenameOnly As Boolean = False
    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("If set to true and in file mode, the text will reflect only the selected filename."), _
    ComponentModel.DefaultValue(False)> _
    Public Property FilenameOnly() As Boolean
        Get
            Return _FilenameOnly
        End Get
        Set(ByVal Value As Boolean)
            _FilenameOnly = Value
        End Set
    End Property

#Region " Text Delagate Properties "

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Indicates if all characters should be left alone or converted to uppercase or lowercase."), _
    ComponentModel.DefaultValue(CharacterCasing.Normal)> _
    Public Property CharacterCasing() As CharacterCasing
        Get
            Return Me.TextBox1.CharacterCasing
        End Get
        Set(ByVal Value As CharacterCasing)
            Me.TextBox1.CharacterCasing = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The length of the currently selected text.")> _
    Public Property SelectionLength() As Integer
        Get
            Return Me.TextBox1.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            Me.TextBox1.SelectionLength = value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Determines if the text can be edited by hand."), _
    ComponentModel.DefaultValue(True)> _
    Public Property EditEnabled() As Boolean
        Get
            ' Maps to Enabled, not ReadOnly, so false disables the whole text box, while the
            ' picture click can still fill it through the dialog.
            Return Me.TextBox1.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox1.Enabled = value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Indicates the character to display for password input for single-line edit controls."), _
    ComponentModel.DefaultValue("")> _
    Public Property PasswordChar() As Char
        Get
            Return Me.TextBox1.PasswordChar
        End Get
        Set(ByVal Value As Char)
            Me.TextBox1.PasswordChar = value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("Indicates, for multi-line edit controls, which scroll bars will be shown for this control."), _
    ComponentModel.DefaultValue(ScrollBars.None)> _
    Public Property ScrollBars() As ScrollBars
        Get
            Return Me.TextBox1.ScrollBars
        End Get
        Set(ByVal Value As ScrollBars)
            Me.TextBox1.scrollBars = value
        End Set
    End Property

    <ComponentModel.Browsable(True), _
    ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The text value of the control."), _
    ComponentModel.DefaultValue("")> _
    Public Shadows Property Text() As String
        Get
            Return Me.TextBox1.Text
        End Get
        Set(ByVal Value As String)
            Me.TextBox1.Text = value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("Indicates how the text should be aligned for edit controls."), _
    ComponentModel.DefaultValue(HorizontalAlignment.Left)> _
    Public Property TextAlign() As HorizontalAlignment
        Get
            Return Me.TextBox1.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me.TextBox1.TextAlign = value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The background color used to display text and graphics in the control.")> _
    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return Me.TextBox1.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.TextBox1.BackColor = value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("Indicates whether or not the edit control should have a border."), _
    ComponentModel.DefaultValue(BorderStyle.Fixed3D)> _
    Public Property BorderStyle() As BorderStyle
        Get
            Return Me.TextBox1.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            Me.TextBox1.BorderStyle = value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Indicates if the edit control can undo the previous action."), _
    ComponentModel.Browsable(False), _
    ComponentModel.DefaultValue(True)> _
    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return Me.TextBox1.CanUndo
        End Get
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The foreground color used to display text in the control."), _
    ComponentModel.DefaultValue(System.Drawing.KnownColor.WindowText)> _
    Public Property TextForeColor() As System.Drawing.Color

        Get
            Return Me.TextBox1.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.TextBox1.ForeColor = value
        End Set

    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The foreground color used to display the caption."), _
    ComponentModel.DefaultValue(System.Drawing.KnownColor.WindowText)> _
    Public Property CaptionForeColor() As System.Drawing.Color

        Get
            Return Me.LabelTop.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.LabelTop.ForeColor = value
            Me.LabelLeft.ForeColor = value
        End Set

    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Indicates that the selection should be hidden when the edit control loses focus.")> _
    Public Property HideSelection() As Boolean

        Get
            Return Me.TextBox1.HideSelection
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox1.HideSelection = value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Specifies the maximum number of characters that can be entered into the edit control."), _
    ComponentModel.DefaultValue(32767)> _
    Public Property MaxLength() As Integer

        Get
            Return Me.TextBox1.MaxLength
        End Get
        Set(ByVal Value As Integer)
            Me.TextBox1.MaxLength = value
        End Set

    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Indicates if the text in the edit control has been modified by the user."), _
    ComponentModel.Browsable(False), _
    ComponentModel.DefaultValue(False)> _
    Public Property Modified() As Boolean
        Get
            Return Me.TextBox1.Modified
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox1.Modified = value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("Controls whether the text in the edit control can be changed or not.")> _
    Public Property [ReadOnly]() As Boolean
        Get
            Return Me.TextBox1.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox1.ReadOnly = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The currently selected text."), _
    ComponentModel.DefaultValue("")> _
    Public Property SelectedText() As String
        Get
            ' Passes the text box value through unchanged, returning Nothing only when the text
            ' box does.
            If Not Me.TextBox1.SelectedText Is Nothing Then
                Return Me.TextBox1.SelectedText
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing is ignored and leaves the current selection and text as they are.
            If Not value Is Nothing Then
                Me.TextBox1.SelectedText = value
            End If
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Browsable(False), _
    ComponentModel.Description("The beginning of the currently selected text."), _
    ComponentModel.DefaultValue(0)> _
    Public Property SelectionStart() As Integer
        Get
            Return Me.TextBox1.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            Me.TextBox1.SelectionStart = value
        End Set
    End Property

    <ComponentModel.Description("The number of characters contained in the text of the control."), _
    ComponentModel.Browsable(False), _
    ComponentModel.DefaultValue(0)> _
    Public ReadOnly Property TextLength() As Integer
        Get
            Return Me.TextBox1.TextLength
        End Get
    End Property

    <ComponentModel.Category("Focus"), _
    ComponentModel.Browsable(False), _
    ComponentModel.Description("Checks if this control can receive the focus."), _
    ComponentModel.DefaultValue(True)> _
    Public Shadows ReadOnly Property CanFocus() As Boolean
        Get
            ' The Focus group reports the inner text box's state rather than that of this
            ' container.
            Return Me.TextBox1.CanFocus
        End Get
    End Property

    <ComponentModel.Category("Focus"),
    ComponentModel.Browsable(False),
    ComponentModel.Description("Checks if this control can be selected."),
    ComponentModel.DefaultValue(True)>
    Public Shadows ReadOnly Property CanSelect() As Boolean
        Get
            Return Me.TextBox1.CanSelect
        End Get
    End Property

    <ComponentModel.Category("Focus"), _
    ComponentModel.Browsable(False), _
    ComponentModel.Description("Determines if this control is currently capturing all mouse input."), _
    ComponentModel.DefaultValue(False)> _
    Public Shadows Property Capture() As Boolean
        Get
            Return Me.TextBox1.Capture
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox1.Capture = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Description("Determines if this control or one if its children currently has the focus."), _
    ComponentModel.DefaultValue(False)> _
    Public Shadows ReadOnly Property ContainsFocus() As Boolean
        Get
            Return Me.TextBox1.ContainsFocus
        End Get
    End Property

    <ComponentModel.Category("Behavior"), _
    ComponentModel.Description("The shortcut menu to display when the user right-clicks the control.")> _
    Public Shadows Property ContextMenu() As ContextMenu
        Get
            ' The menu is attached only to the text box, so right-clicking a label or the picture
            ' does not show it.
            Return Me.TextBox1.ContextMenu
        End Get
        Set(ByVal Value As ContextMenu)
            Me.TextBox1.ContextMenu = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Description("Determines if this control has focus."), _
    ComponentModel.DefaultValue(False)> _
    Public Shadows ReadOnly Property Focused() As Boolean
        Get
            Return Me.TextBox1.Focused
        End Get
    End Property

#End Region

#Region " Font/Delagate Properties "

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The font used to display text in the control.")> _
    Public Property TextFont() As Font
        Get
            Return Me.TextBox1.Font
        End Get
        Set(ByVal Value As Font)
            Me.TextBox1.Font = value
        End Set
    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The font used to display the caption in the control.")> _
    Public Property CaptionFont() As Font
        Get
            Return Me.LabelTop.Font
        End Get
        Set(ByVal Value As Font)
            ' Both labels get the font, but no Redraw follows, so PanelTop and PanelIndent keep
            ' the old label sizes until the next Redraw.
            Me.LabelTop.Font = value
            Me.LabelLeft.Font = value
        End Set
    End Property

#End Region

#Region " File Dialog "

    <ComponentModel.Category("Appearance"), _
ComponentModel.Description("The title to display in the file dialog."), _
ComponentModel.DefaultValue("")> _
Public Property FileDialogTitle() As String
        Get
            Return Me.OpenFileDialog1.Title
        End Get
        Set(ByVal Value As String)
            Me.OpenFileDialog1.Title = Value
        End Set

    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The file filter for the file dialog."), _
    ComponentModel.DefaultValue("")> _
Public Property FileDialogFilter() As String
        Get
            Return Me.OpenFileDialog1.Filter
        End Get
        Set(ByVal Value As String)
            Me.OpenFileDialog1.Filter = Value
        End Set

    End Property

    <ComponentModel.Category("Appearance"), _
    ComponentModel.Description("The filter index of the filter to use in the file dialog."), _
    ComponentModel.DefaultValue(1)> _
    Public Property FileDialogFilterIndex() As Integer
        Get
            ' OpenFileDialog counts filter entries from 1, which matches the default of 1 declared
            ' above.
            Return Me.OpenFileDialog1.FilterIndex
        End Get
        Set(ByVal Value As Integer)
            Me.OpenFileDialog1.FilterIndex = Value
        End Set

    End Property

#End Region

#Region " Folder Browser Dialog "

    <ComponentModel.Description("The description displayed above the tree in the folder dialog box."), _
    ComponentModel.Category("Appearance"), _
    ComponentModel.DefaultValue("")> _
Public Property FolderDialogDescription() As String
        Get
            Return Me.FolderBrowserDialog1.Description
        End Get
        Set(ByVal Value As String)
            ' Only the folder dialog uses this text; file mode shows FileDialogTitle instead.
            Me.FolderBrowserDialog1.Description = Value
        End Set

    End Property
#End Region

#End Region

#Region " Events "

    ''' <summary>
    ''' Shadows the base event, so handlers added through a base Control reference subscribe to the
    ''' base event, which this code does not raise.
    ''' </summary>
    Public Shadows Event TextChanged As TextChangedEventHandler

    Private Sub Textbox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox1.TextChanged
        ' Both dialog and drop paths land here. Assigning Me.Text re-enters this handler: with
        ' "C:\a\b.txt" the outer call sets "b.txt", the nested call finds no backslash and raises
        ' TextChanged, then the outer call raises it again, so clients see two events, both with
        ' "b.txt".
        If Me._BrowseType = BrowseTypes.File And Me._FilenameOnly And Me.Text.IndexOf("\") > -1 Then
            Me.Text = Me.Text.Substring(Text.LastIndexOf("\") + 1)
        End If

        ' Forwards the inner text box as sender, so handlers cannot read this control through
        ' sender.
        RaiseEvent TextChanged(sender, e)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The single entry point for layout; each caption-related setter calls it so panel sizes
    ''' follow the current labels and style.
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

    Private Sub DrawTopStyle()
        LabelLeft.Visible = False
        ' A zero-width indent panel removes any earlier outdent or left-label space.
        Me.PanelIndent.Width = 0
        LabelTop.Visible = True
        ' PanelTop is sized to the label height so the text box sits just below the caption.
        Me.PanelTop.Height = Me.LabelTop.Height
    End Sub

    Private Sub DrawOutDentStyle()
        LabelLeft.Visible = False
        ' Identical to the Top layout except that the indent panel takes the OutDent width.
        Me.PanelIndent.Width = _outdent
        LabelTop.Visible = True
        Me.PanelTop.Height = Me.LabelTop.Height
    End Sub

    Private Sub DrawLeftStyle()
        LabelTop.Visible = False
        ' Collapsing PanelTop lets the text box rise to the label's row, and the indent panel is
        ' made exactly as wide as LabelLeft to hold it.
        Me.PanelTop.Height = 0
        LabelLeft.Visible = True
        Me.PanelIndent.Width = LabelLeft.Width
    End Sub

    Private Sub BrowseField_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Enforces a minimum width and an exact height; e.g. with a 20-pixel text box and a
        ' 13-pixel top label, Top and OutDent styles force height 37 and Left style forces 24.
        ' Setting Width or Height raises Resize again, where both checks now pass, so the
        ' recursion stops after one extra call.
        If _captionStyle = CaptionStyles.Left Then
            ' The width rule applies only when the control is too narrow; wider sizes are left as
            ' they are.
            If Me.Width < LabelLeft.Width + PictureBox1.Width Then Me.Width = LabelLeft.Width + PictureBox1.Width
            ' Height is reset on any difference, so a designer or caller cannot make the control
            ' taller or shorter; changing CaptionStyle does not refresh it until the next resize.
            If Me.Height <> TextBox1.Height + 4 Then Me.Height = TextBox1.Height + 4
        Else
            If Me.Width < LabelTop.Width + PictureBox1.Width Then Me.Width = LabelTop.Width + PictureBox1.Width
            If Me.Height <> (LabelTop.Height + TextBox1.Height + 4) Then Me.Height = LabelTop.Height + TextBox1.Height + 4
        End If

    End Sub

#Region " Browse Functions "

    Private Sub TextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter
        ' Only file-drop data is accepted; text or other formats show the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub TextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop
        ' Each dropped path is assigned in turn, so the last one is left in the box and every
        ' assignment raises TextChanged; dropping three files leaves the third path. Folders
        ' dropped from the shell appear in this list too, so their paths are accepted in either
        ' browse mode.
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        Dim file As String
        For Each file In files
            Me.Text = file
        Next
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        If _BrowseType = BrowseTypes.File Then
            ' Cancelling either dialog leaves the text untouched.
            Dim result As DialogResult = Me.OpenFileDialog1.ShowDialog
            If result = DialogResult.OK Then
                ' Writing TextBox1.Text directly still raises the text box's TextChanged, so
                ' FilenameOnly stripping and the client event apply to dialog picks.
                Me.TextBox1.Text = OpenFileDialog1.FileName
            End If
        Else
            Dim result As DialogResult = Me.FolderBrowserDialog1.ShowDialog
            If result = DialogResult.OK Then
                ' The folder dialog keeps SelectedPath, so the next opening starts at the last
                ' chosen folder.
                Me.TextBox1.Text = FolderBrowserDialog1.SelectedPath
            End If
        End If
    End Sub

#End Region

#End Region

End Class
