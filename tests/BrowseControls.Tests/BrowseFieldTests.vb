''' <summary>
''' Tests the BrowseField control through its public properties and through its inner controls,
''' which the Raise helpers find by name anywhere in the control tree. Caption fills both the top
''' and the left label, and CaptionStyle picks the layout: the top panel is as high as the top
''' label, or the indent panel is as wide as the left label, or the indent is a fixed outdent.
''' FileName and FilenameOnly only act once BrowseType is File. Any size set on the control is
''' corrected to a minimum width and a fixed height.
''' </summary>
Public Class BrowseFieldTests
    <Fact>
    Public Sub CaptionGoesOnBothLabelsAndEachStyleLaysThemOut()
        Using control As New BrowseField.BrowseField()
            control.Caption = "Destination"
            Assert.Equal("Destination", Find(control, "LabelTop").Text)
            Assert.Equal("Destination", Find(control, "LabelLeft").Text)

            Assert.Equal(Find(control, "LabelTop").Height, Find(control, "PanelTop").Height)
            ' The default style puts the caption above the text box, so there is no left indent.
            Assert.Equal(0, Find(control, "PanelIndent").Width)

            control.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Left
            Assert.Equal(0, Find(control, "PanelTop").Height)
            Assert.Equal(Find(control, "LabelLeft").Width, Find(control, "PanelIndent").Width)

            control.CaptionStyle = BrowseField.BrowseField.CaptionStyles.OutDent
            ' OutDent is never set in this test, so 20 is the indent the control uses unless told
            ' otherwise.
            Assert.Equal(20, Find(control, "PanelIndent").Width)
        End Using
    End Sub

    <Fact>
    Public Sub FileNameIsTheNameAfterTheLastBackslashInFileModeOnly()
        Using control As New BrowseField.BrowseField()
            control.Text = "C:\dir\x.txt"
            ' BrowseType is not File yet, so FileName stays empty even though Text holds a full
            ' path.
            Assert.Equal("", control.FileName)
            control.BrowseType = BrowseField.BrowseField.BrowseTypes.File
            Assert.Equal("x.txt", control.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub FilenameOnlyStripsTypedAndDroppedPathsInFileModeOnly()
        Using control As New BrowseField.BrowseField()
            control.FilenameOnly = True
            control.Text = "C:\data\a.txt"
            ' FilenameOnly alone strips nothing; the path only shortens after BrowseType becomes
            ' File.
            Assert.Equal("C:\data\a.txt", control.Text)

            control.BrowseType = BrowseField.BrowseField.BrowseTypes.File
            control.Text = "C:\data\b.txt"
            Assert.Equal("b.txt", control.Text)

            ' Both paths arrive in one drop on the inner text box, and only the last one remains,
            ' cut to its name.
            Drop(Find(control, "TextBox1"), "C:\one\c.txt", "C:\two\d.txt")
            Assert.Equal("d.txt", control.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ResizePinsTheHeightAndKeepsTheMinimumWidth()
        Using control As New BrowseField.BrowseField()
            Dim text As Control = Find(control, "TextBox1")
            ' The 10-pixel width is raised to the top label width plus 16, and the requested 200
            ' is ignored: the height becomes label plus text box plus 4.
            control.Size = New Drawing.Size(10, 200)
            Assert.Equal(Find(control, "LabelTop").Width + 16, control.Width)
            Assert.Equal(Find(control, "LabelTop").Height + text.Height + 4, control.Height)

            control.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Left
            control.Size = New Drawing.Size(10, 200)
            Assert.Equal(Find(control, "LabelLeft").Width + 16, control.Width)
            ' In Left style the top label no longer counts towards the height.
            Assert.Equal(text.Height + 4, control.Height)
        End Using
    End Sub
End Class
