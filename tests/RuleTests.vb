Imports System.Drawing.Imaging

''' <summary>
''' The rules that Create Album rests on: fitting sizes, copying the templates, saving JPEGs.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub ResizeDimensions_FitsTheLimitsAndAdaptiveAlsoTriesThemTurned()
        Using form As New frmMain()
            ' 1600x1200 into 800x600 is an exact halving.
            Assert.Equal(New Size(800, 600), form.ResizeDimensions(New Size(1600, 1200), New Size(800, 600)))
            ' With the adaptive flag the limit is also tried turned, as 600x800, which 1200x1600
            ' fills exactly at half size.
            Assert.Equal(New Size(600, 800), form.ResizeDimensions(New Size(1200, 1600), New Size(800, 600), True))
            ' Without it, the height limit decides: 600/1600 = 0.375 gives 450x600.
            Assert.Equal(New Size(450, 600), form.ResizeDimensions(New Size(1200, 1600), New Size(800, 600), False))
        End Using
    End Sub

    <Fact>
    Public Sub CopyFiles_DropsTheTextFromNamesAndFailsOnAnExistingTargetWithoutOverwrite()
        Dim source As String = NewFolder()
        Dim target As String = NewFolder()
        File.WriteAllText(Path.Combine(source, "album.js.gpac"), "js")
        File.WriteAllText(Path.Combine(source, "notes.txt"), "txt")
        Using form As New frmMain()
            ' Only the files matching *.gpac are copied, and ".gpac" is cut from their names;
            ' notes.txt is left out.
            Assert.True(form.CopyFiles(source, target, "*.gpac", True, ".gpac"))
            Assert.Equal({Path.Combine(target, "album.js")}, Directory.GetFiles(target))
            ' A pattern that matches no file still returns True.
            Assert.True(form.CopyFiles(source, target, "*.gpat", False, ".gpat"))
            ' album.js now exists, so copying it again without overwrite returns False.
            Assert.False(form.CopyFiles(source, target, "*.gpac", False, ".gpac"))
        End Using
    End Sub

    <Fact>
    Public Sub SavePicture_WritesAtTheQualityAndFailsForAMissingFolder()
        Dim folder As String = NewFolder()
        Dim high As String = Path.Combine(folder, "high.jpg")
        Dim low As String = Path.Combine(folder, "low.jpg")
        Using form As New frmMain(), image As New Bitmap(MakeImage(Path.Combine(folder, "source.png"), 200, 150))
            ' A folder that does not exist gives False instead of an exception.
            Assert.False(form.SavePicture(image, Path.Combine(folder, "missing", "x.jpg"), ImageFormat.Jpeg))
            Assert.True(form.SavePicture(image, high, ImageFormat.Jpeg, 95))
            Assert.True(form.SavePicture(image, low, ImageFormat.Jpeg, 10))
            ' The gradient that MakeImage draws makes quality 10 compress to fewer bytes than
            ' quality 95.
            Assert.True(New FileInfo(low).Length < New FileInfo(high).Length)
        End Using
    End Sub

    <Fact>
    Public Sub GetEncoderInfo_MatchesTheMimeTypeInAnyCase()
        Using form As New frmMain()
            ' The MIME type is matched whatever its letter case.
            Assert.Equal("image/jpeg", form.GetEncoderInfo("IMAGE/JPEG").MimeType)
            ' An unknown type gives Nothing.
            Assert.Null(form.GetEncoderInfo("image/unknown"))
        End Using
    End Sub
End Class
