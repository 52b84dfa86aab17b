''' <summary>
''' One test a job of the program, each through frmMain as the program joins it.
''' </summary>
Public Class JobTests
    ''' <summary>A folder of two images, a text file and a subfolder holding one image.</summary>
    Private Shared Function ImageFolder() As String
        ' notes.txt must be skipped as not an image, and sub/c.png is only reached when the folder
        ' is added recursively.
        Dim folder As String = NewFolder()
        MakeImage(Path.Combine(folder, "a.png"), 40, 30)
        MakeImage(Path.Combine(folder, "b.png"), 30, 40)
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "not an image")
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        MakeImage(Path.Combine(folder, "sub", "c.png"), 20, 20)
        Return folder
    End Function

    <Fact>
    Public Sub Start_LoadsResourcesAndDefaultSettings()
        ' The form is created but not shown, so these values are in place before Load runs.
        Using form As New frmMain()
            Assert.Equal("BraraVex", form.Text)
            Assert.Equal(1, form.ilsImages.Images.Count)
            ' This 216x176 placeholder is also the box that previews are fitted into.
            Assert.Equal(New Size(216, 176), form.imgPreview.Image.Size)
            Assert.Equal(New Size(16, 16), form.picQualityWarning.Image.Size)
            Assert.Equal(New Size(16, 16), form.Icon.Size)
            Assert.Equal({"800", "600", "128", "96"}, {form.txtImageSizeX.Text, form.txtImageSizeY.Text, form.txtThumbSizeX.Text, form.txtThumbSizeY.Text})
            Assert.True(form.chkImageAdaptive.Checked)
            Assert.True(form.chkThumbAspectRatio.Checked)
            Assert.Equal(85, form.sldImageQuality.Value)
            ' With nothing listed, Create Album stays disabled.
            Assert.False(form.cmdCreateAlbum.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CommandLine_ArgumentsThatAreNoImagesAreReportedOnce()
        Dim form As frmMain = Nothing
        ' The runner's own arguments name no image nor folder.
        Dim boxes As String() = BoxesShownBy(Sub() form = ShowForm())
        Using form
            Assert.Equal({"Sorry..."}, boxes)
            Assert.Empty(Listed(form))
            Assert.Equal("Ready...", form.panOperation.Text)
            Assert.Equal("85", form.lblImageQualityValue.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddFile_AddsFolderImagesAndSubfoldersOnlyWhenRecursing()
        Dim folder As String = ImageFolder()
        Dim a As String = Path.Combine(folder, "a.png")
        Dim b As String = Path.Combine(folder, "b.png")
        Dim c As String = Path.Combine(folder, "sub", "c.png")
        Using form As New frmMain()
            ' An empty string means nothing failed; a second argument of 0 adds only the folder's
            ' own images, in the order a then b.
            Assert.Equal("", form.AddFile(folder, 0))
            Assert.Equal({a, b}, Listed(form))
            ' With 1 the subfolder is searched as well; a and b are already listed and are not
            ' added again, so only c is appended.
            Assert.Equal("", form.AddFile(folder, 1))
            Assert.Equal({a, b, c}, Listed(form))
            Assert.Equal("", form.AddFile(a))
            ' Adding an image that is already listed leaves the count unchanged.
            Assert.Equal(3, form.treFiles.Nodes.Count)
            Dim missing As String = Path.Combine(folder, "missing")
            ' Each path that fails is returned after a CrLf, so the results of several calls can
            ' be joined into one message.
            Assert.Equal(ControlChars.CrLf & missing, form.AddFile(missing))
        End Using
    End Sub

    <Fact>
    Public Sub DropOntoList_AddsImagesAndReportsWhatIsNeither()
        Dim folder As String = ImageFolder()
        Using form As frmMain = ShowForm()
            ' One drop brings a folder and a text file: the folder's images are added, with no
            ' recursion into sub, and the text file alone raises the Sorry box.
            Dim boxes As String() = BoxesShownBy(Sub() Raise(form, "treFiles_DragDrop", Drop(folder, Path.Combine(folder, "notes.txt"))))
            Assert.Equal({"Sorry..."}, boxes)
            Assert.Equal({Path.Combine(folder, "a.png"), Path.Combine(folder, "b.png")}, Listed(form))
            Assert.Same(form.treFiles.Nodes(0), form.treFiles.SelectedNode)
        End Using
    End Sub

    <Fact>
    Public Sub Preview_FitsAndCentresTheImageAndDropsOneThatCannotBeOpened()
        Dim folder As String = NewFolder()
        Dim tall As String = MakeImage(Path.Combine(folder, "tall.png"), 300, 400)
        Dim gone As String = MakeImage(Path.Combine(folder, "gone.png"), 30, 40)
        Using form As frmMain = ShowForm()
            Dim box As New Rectangle(form.imgPreview.Location, form.imgPreview.Size)
            form.AddFile(tall)
            form.DefaultImage()
            ' 300x400 in the 216x176 box scales by 176/400 = 0.44 to 132x176.
            Assert.Equal(New Size(132, 176), form.imgPreview.Size)
            ' The preview is centred across the box, (216 - 132) / 2 = 42 pixels from its left
            ' edge, and stays flush with the top.
            Assert.Equal(New Point(box.Left + 42, box.Top), form.imgPreview.Location)
            Assert.Equal({"Displaying Image...", "1 of 1", "Dimensions: 300 x 400 pixels"}, {form.panOperation.Text, form.panProgress.Text, form.panDescription.Text.Trim()})

            form.AddFile(gone)
            File.Delete(gone)
            ' After gone.png is deleted, changing the selection leads to one Sorry box, and the
            ' file that cannot be opened leaves the list.
            Dim boxes As String() = BoxesShownBy(Sub() form.treFiles.SelectedNode = form.treFiles.Nodes(0))
            Assert.Equal({"Sorry..."}, boxes)
            Assert.Equal({tall}, Listed(form))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveKeys_DelRemovesTheSelectionAndShiftDelClearsTheList()
        Dim folder As String = ImageFolder()
        Using form As frmMain = ShowForm()
            ' The placeholder size is kept so the test can check that the preview returns to it
            ' once the list is empty.
            Dim placeholder As Size = form.imgPreview.Size
            form.AddFile(folder)
            form.DefaultImage()
            ' DefaultImage selected a.png, so Delete removes only that node.
            Raise(form, "treFiles_KeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal({Path.Combine(folder, "b.png")}, Listed(form))
            ' Shift+Delete clears the whole list, which brings back the placeholder and the Ready
            ' status.
            Raise(form, "treFiles_KeyDown", New KeyEventArgs(Keys.Delete Or Keys.Shift))
            Assert.Empty(Listed(form))
            Assert.Equal(placeholder, form.imgPreview.Size)
            Assert.Equal("Ready...", form.panOperation.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImageQuality_BelowTwentyFiveWarns()
        Using form As frmMain = ShowForm()
            Dim click As Action = Sub() Raise(form, "lblImageQualityValue_Click", EventArgs.Empty)
            ' Setting Value raises the slider's change handler, which updates the label, its
            ' colour and the warning icon.
            form.sldImageQuality.Value = 20
            Assert.Equal("20", form.lblImageQualityValue.Text)
            Assert.Equal(Color.DarkRed, form.lblImageQualityValue.ForeColor)
            Assert.True(form.picQualityWarning.Visible)
            Assert.Equal({"Notice..."}, BoxesShownBy(click))
            form.sldImageQuality.Value = 50
            Assert.Equal("50", form.lblImageQualityValue.Text)
            Assert.Equal(SystemColors.ControlText, form.lblImageQualityValue.ForeColor)
            Assert.False(form.picQualityWarning.Visible)
            ' At 50 the warning is gone, and clicking the label opens no box.
            Assert.Empty(BoxesShownBy(click))
        End Using
    End Sub

    <Fact>
    Public Sub DropOntoOutputFolder_SetsTheFolderOrTheFolderOfTheFile()
        Dim folder As String = ImageFolder()
        Using form As frmMain = ShowForm()
            ' Answer is a shared module field, so it is set to Yes only for this drop and then put
            ' back to OK for the tests that follow.
            Answer = DialogResult.Yes
            Dim boxes As String() = BoxesShownBy(Sub() Raise(form, "txtOutputFolder_DragDrop", Drop(Path.Combine(folder, "a.png"))))
            Answer = DialogResult.OK
            Assert.Equal({"Not a Folder..."}, boxes)
            ' Dropping a file, after Yes to the Not a Folder question, sets the folder that
            ' contains the file.
            Assert.Equal(folder, form.txtOutputFolder.Text)
            Dim subFolder As String = Path.Combine(folder, "sub")
            ' A dropped folder is taken as it is, without a question.
            Raise(form, "txtOutputFolder_DragDrop", Drop(subFolder))
            Assert.Equal(subFolder, form.txtOutputFolder.Text)
        End Using
    End Sub
End Class
