''' <summary>
''' Tests the BrowseList control, the list form of the browse field, by driving its named inner
''' controls with the Raise helpers. The caption layout matches the field's except for two details:
''' the left label gets a 2-pixel gap, and the outdent width can be set. FileName reads the selected
''' item, and only in File mode. Clicking the add picture opens a file dialog that PickInNextDialog
''' fills with two real temporary files, and each pick raises ItemAdded. Dropped paths are shortened
''' only in File mode and are never added twice. Delete removes each selected entry and raises one
''' ItemRemoved for each. Each caption style keeps its own minimum size.
''' </summary>
Public Class BrowseListTests
    <Fact>
    Public Sub CaptionGoesOnBothLabelsAndEachStyleLaysThemOut()
        Using control As New BrowseList.BrowseList()
            control.Caption = "Folders"
            Assert.Equal("Folders", Find(control, "LabelTop").Text)
            Assert.Equal("Folders", Find(control, "LabelLeft").Text)

            Assert.Equal(Find(control, "LabelTop").Height, Find(control, "PanelTop").Height)
            Assert.Equal(0, Find(control, "PanelIndent").Width)

            control.CaptionStyle = BrowseList.BrowseList.CaptionStyles.Left
            Assert.Equal(0, Find(control, "PanelTop").Height)
            ' Unlike BrowseField, the indent here is the left label width plus 2.
            Assert.Equal(Find(control, "LabelLeft").Width + 2, Find(control, "PanelIndent").Width)

            ' OutDent is set before the style changes. The indent then takes that value, and the
            ' caption stays on top.
            control.OutDent = 30
            control.CaptionStyle = BrowseList.BrowseList.CaptionStyles.OutDent
            Assert.Equal(Find(control, "LabelTop").Height, Find(control, "PanelTop").Height)
            Assert.Equal(30, Find(control, "PanelIndent").Width)
        End Using
    End Sub

    <Fact>
    Public Sub FileNameIsTheSelectedNameInFileModeOnly()
        Using control As New BrowseList.BrowseList()
            control.Items.Add("C:\data\a.txt")
            control.SelectedIndex = 0
            ' Outside File mode FileName is empty, even with a path selected.
            Assert.Equal("", control.FileName)
            control.BrowseType = BrowseList.BrowseList.BrowseTypes.File
            Assert.Equal("a.txt", control.FileName)
            ' A name without a backslash comes back from FileName unchanged.
            control.Items.Add("b.txt")
            control.SelectedIndex = 1
            Assert.Equal("b.txt", control.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub EveryFilePickedInTheDialogIsAdded()
        ' The "N" format gives a GUID with no hyphens, so each run has its own folder holding
        ' files the dialog will accept.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim a As String = IO.Path.Combine(folder, "a.txt"), b As String = IO.Path.Combine(folder, "b.txt")
        IO.File.WriteAllText(a, "")
        IO.File.WriteAllText(b, "")
        Using control As New BrowseList.BrowseList()
            Dim added As Integer = 0
            AddHandler control.ItemAdded, Sub(sender, e) added += 1
            control.BrowseType = BrowseList.BrowseList.BrowseTypes.File
            control.MultiSelect = True
            control.InitialDirectoy = folder
            ' The dialog is modal, so the pick is scheduled before the click. The timer types both
            ' quoted paths, separated by a space, into the dialog's editable combo box and then
            ' presses its accept button.
            PickInNextDialog(String.Format("""{0}"" ""{1}""", a, b))
            Click(Find(control, "PictureAdd"))
            ' Both picks are added as full paths, in the order they were picked.
            Assert.Equal(New Object() {a, b}, control.Items.Cast(Of Object)().ToArray())
            Assert.Equal(2, added)
        End Using
        ' The folder is deleted recursively only after the control has been disposed.
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DroppedPathsAreShortenedInFileModeOnlyAndNeverTwice()
        Using control As New BrowseList.BrowseList()
            Dim added As Integer = 0
            AddHandler control.ItemAdded, Sub(sender, e) added += 1
            control.FilenameOnly = True
            ' The same path is dropped twice before File mode. It is kept whole and added once, so
            ' the two ItemAdded events are one for a.txt and one for b.txt.
            Drop(Find(control, "ListBox1"), "C:\data\a.txt", "C:\data\a.txt")
            control.BrowseType = BrowseList.BrowseList.BrowseTypes.File
            Drop(Find(control, "ListBox1"), "C:\data\b.txt")
            Assert.Equal(New Object() {"C:\data\a.txt", "b.txt"}, control.Items.Cast(Of Object)().ToArray())
            Assert.Equal(2, added)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesEverySelectedEntryWithOneEventEach()
        Using control As New BrowseList.BrowseList()
            Dim removed As Integer = 0
            AddHandler control.ItemRemoved, Sub(sender, e) removed += 1
            ' MultiExtended lets two entries, 0 and 2, be selected at once.
            control.SelectionMode = SelectionMode.MultiExtended
            control.Items.AddRange(New Object() {"a", "b", "c"})
            Dim list As ListBox = CType(Find(control, "ListBox1"), ListBox)
            list.SetSelected(0, True)
            list.SetSelected(2, True)

            ' Deleting entries 0 and 2 leaves only "b" and raises two events.
            Click(Find(control, "PictureDelete"))

            Assert.Equal(New Object() {"b"}, control.Items.Cast(Of Object)().ToArray())
            Assert.Equal(2, removed)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeKeepsTheMinimumSizeForEachStyle()
        Using control As New BrowseList.BrowseList()
            control.EditEnabled = False
            Dim top As Control = Find(control, "LabelTop")
            ' The 10 by 10 request grows to the minimum. For example, a top label 13 pixels high
            ' gives a height of 13 + 48 + 4 = 65.
            control.Size = New Drawing.Size(10, 10)
            Assert.Equal(top.Width + 16, control.Width)
            Assert.Equal(top.Height + 16 * 3 + 4, control.Height)

            control.CaptionStyle = BrowseList.BrowseList.CaptionStyles.Left
            control.Size = New Drawing.Size(10, 10)
            Assert.Equal(Find(control, "LabelLeft").Width + 16, control.Width)
            ' In Left style the label height drops out, so the height is 52.
            Assert.Equal(16 * 3 + 4, control.Height)
        End Using
    End Sub
End Class
