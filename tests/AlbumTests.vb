Imports System.Reflection

''' <summary>
''' Create Album through frmMain: what it writes, and the checks that stop it first.
''' </summary>
Public Class AlbumTests
    ''' <summary>
    ''' Shows the form with a wide 1600x1200 and a tall 300x400 image listed, an output folder and
    ''' a title. The templates are read from beside the test assembly, where the build copies them.
    ''' </summary>
    Private Shared Function AlbumForm(ByVal output As String) As frmMain
        Dim source As String = NewFolder()
        MakeImage(Path.Combine(source, "wide.png"), 1600, 1200)
        MakeImage(Path.Combine(source, "tall.png"), 300, 400)
        Dim form As frmMain = ShowForm()
        ' The form reads its templates from the private fsAppPath folder, so setting it to the
        ' test's base directory makes Create Album use the templates that the build copies beside
        ' the test assembly.
        GetType(frmMain).GetField("fsAppPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, AppDomain.CurrentDomain.BaseDirectory)
        form.AddFile(source)
        ' Adding the folder and then DefaultImage leaves two listed images, and that is the state
        ' in which the next test expects Create Album to be enabled; a new form starts with it
        ' disabled.
        form.DefaultImage()
        form.txtOutputFolder.Text = output
        form.txtAlbumTitle.Text = "Holiday"
        Return form
    End Function

    Private Shared Function CreateAlbum(ByVal form As frmMain) As String()
        ' The click handler is invoked with the form as sender, and the titles of any message
        ' boxes it opens are returned; an empty array means the album was written without a
        ' complaint.
        Return BoxesShownBy(Sub() Raise(form, "cmdCreateAlbum_Click", EventArgs.Empty))
    End Function

    <Fact>
    Public Sub CreateAlbum_WritesImagesThumbnailsScriptAndPages()
        Dim output As String = NewFolder()
        Dim files As String = Path.Combine(output, "album_files")
        Using form As frmMain = AlbumForm(output)
            Assert.True(form.cmdCreateAlbum.Enabled)
            Assert.Empty(CreateAlbum(form))
            ' 1600x1200 fitted into the 800x600 limit halves both sides, while 300x400 already
            ' fits and keeps its size.
            Assert.Equal(New Size(800, 600), SizeOf(Path.Combine(files, "wide.jpg")))
            Assert.Equal(New Size(300, 400), SizeOf(Path.Combine(files, "tall.jpg")))
            Assert.Equal(New Size(128, 96), SizeOf(Path.Combine(files, "TN_wide.jpg")))
            ' Fitting 300x400 into 128x96 would give 72x96, so the expected 96x128 is the limit
            ' turned, as ResizeDimensions does when its third argument is True.
            Assert.Equal(New Size(96, 128), SizeOf(Path.Combine(files, "TN_tall.jpg")))
            Dim script As String = File.ReadAllText(Path.Combine(files, "photos.js"))
            ' Names come in the order tall then wide, split by a comma and CrLf, and giSIZEXY
            ' gives each image's width then height in that same order.
            Assert.Contains("var gsIMAGES = new Array(""tall.jpg"", " & ControlChars.CrLf & """wide.jpg"");", script)
            Assert.Contains("var giSIZEXY = new Array(300, 400, " & ControlChars.CrLf & "800, 600);", script)
            Assert.Contains("<img src=""TN_wide.jpg""", File.ReadAllText(Path.Combine(files, "page_01.htm")))
            Assert.True(File.Exists(Path.Combine(files, "page.html")))
            Assert.True(File.Exists(Path.Combine(files, "album.js")))
            Dim album As String = File.ReadAllText(Path.Combine(output, "album.html"))
            ' album.html must begin with the unchanged album.html.gpat template text, with the
            ' title and links added after it.
            Assert.StartsWith(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "album.html.gpat")), album)
            Assert.Contains("<h2>Welcome to the Holiday Photo Album</h2>", album)
            ' Each link carries the image's index from 0, and its ampersand is written as &amp;
            ' inside the HTML.
            Assert.Contains("<a href=""./album_files/page.html?imagenumber=0&amp;", album)
            Assert.Contains("<a href=""./album_files/page.html?imagenumber=1&amp;", album)

            ' Unchecked, each thumbnail takes exactly the Maximum Thumbnail Size.
            form.chkThumbAspectRatio.Checked = False
            ' A second run into the same folder replaces the files already written there without
            ' raising a box.
            Assert.Empty(CreateAlbum(form))
            Assert.Equal(New Size(128, 96), SizeOf(Path.Combine(files, "TN_tall.jpg")))

            ' When no listed image can be opened any more, the errors are reported and photos.js
            ' holds empty arrays.
            For Each image As String In Listed(form)
                ' Deleting the sources means that no listed image can be opened on the next run.
                File.Delete(image)
            Next
            ' All failed images are reported in exactly one Error box.
            Assert.Equal({"Error..."}, CreateAlbum(form))
            script = File.ReadAllText(Path.Combine(files, "photos.js"))
            Assert.Contains("var gsIMAGES = new Array();" & ControlChars.CrLf & "var giSIZEXY = new Array();", script)
        End Using
    End Sub

    <Fact>
    Public Sub CreateAlbum_RefusesSizesThatAreNotPositiveWholeNumbersAndAMissingFolder()
        Dim output As String = NewFolder()
        Using form As frmMain = AlbumForm(output)
            form.txtImageSizeX.Text = "-5"
            ' A negative size is refused, and focus moves to the text box that holds it.
            Assert.Equal({"Error..."}, CreateAlbum(form))
            Assert.Same(form.txtImageSizeX, form.ActiveControl)
            form.txtImageSizeX.Text = "800"
            form.txtThumbSizeY.Text = ""
            ' An empty size is refused in the same way.
            Assert.Equal({"Error..."}, CreateAlbum(form))
            Assert.Same(form.txtThumbSizeY, form.ActiveControl)
            form.txtThumbSizeY.Text = "96"
            form.txtOutputFolder.Text = Path.Combine(output, "missing")
            Assert.Equal({"Error..."}, CreateAlbum(form))
            ' A missing output folder is refused, and nothing is created in the parent folder, so
            ' every check runs before anything is written.
            Assert.Empty(Directory.GetFileSystemEntries(output))
        End Using
    End Sub
End Class
