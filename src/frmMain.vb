' Collects image files into a flat list, previews the selected one, and builds a web photo album
' from the list. Items come from drag-and-drop, the command line or a folder dialog. Each path
' goes through AddFile, which keeps a path only if it opens as a Bitmap and otherwise tries it as
' a folder. Failures build up as CrLf-prefixed text that is shown in one message. Load records the
' preview box's layout, which CenterPreview and DefaultImage use later. After any change to the
' list, DefaultImage must run so the preview, selection and status bar match the list.
' cmdCreateAlbum_Click writes resized JPEGs and thumbnails to album_files, a photos.js name and
' size list, and the HTML pages, and copies template files from the executable's folder.
Option Explicit On 
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Globalization

''' <summary>
''' The fields below are filled once in frmMain_Load. The preview position's X is stored as a
''' distance from the form's right edge rather than a left coordinate, so CenterPreview keeps the
''' preview box tied to the right side when the form's width changes.
''' </summary>
Public Class frmMain
    'Default preview image to display when there are no images in the list
    'and the image is no longer needed
    Private fvDefaultImage As Image
    'Default preview image size
    Private fvDefaultImageSize As Size
    'Default preview image position
    Private fvDefaultImagePosition As Point
    'Path to executable
    Private fsAppPath As String

    '------------------------------------------------------------------------------
    '- General Sub and Function Procedures
    '------------------------------------------------------------------------------
    Private Sub treFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treFiles.DragDrop
        ' Each failed path is added with a leading CrLf, so any non-empty text means at least one
        ' failure and can be appended straight after the message heading.
        Dim psError As String = ""
        ' Mode passed to AddFile: 0 adds a folder's own images only, 1 recurses into subfolders to
        ' any depth, 2 is used internally for entries that must not be treated as folders.
        Dim phDirectories As Int16
        Dim asFiles() As String
        Dim lUpperBound As Integer
        Dim lFileCount As Integer

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' The FileDrop data is an array of full paths, one for each dropped file or folder.
            asFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            'get the count of objects
            lUpperBound = asFiles.GetLength(0) - 1

            If chkRecurseSubdirectories.Checked Then
                phDirectories = 1
            Else
                phDirectories = 0
            End If

            For lFileCount = 0 To lUpperBound
                psError &= AddFile(asFiles(lFileCount), phDirectories)
                ' Progress counts the dropped top-level items. Nested AddFile calls for folders
                ' overwrite the status with their own counts while they run.
                StatusLoading(lFileCount + 1, lUpperBound + 1)
            Next lFileCount
            If psError.Length > 0 Then
                MessageBox.Show(("The following files could not be opened as images:" & psError), "Sorry...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            ' If nothing was selected, this selects the first node, which fires AfterSelect and
            ' loads the preview.
            DefaultImage()
        End If
    End Sub

    ''' <summary>
    ''' Returns the failed paths, each prefixed with CrLf, or an empty string. A path already in the
    ''' list is skipped silently. A non-image in mode 2 returns nothing and is not reported. So only
    ''' top-level items that are neither images nor readable folders appear in the result.
    ''' </summary>
    Public Function AddFile(ByVal psFileName As String, Optional ByVal phRecurseDirectories As Int16 = 0) As String
        Dim psError As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Nodes are added at the root with the full path as their text, so FullPath equals the
            ' path and an exact, case-sensitive string match detects duplicates.
            If Not InTree(psFileName, treFiles) Then
                'Make sure the file can be opened as an image
                Dim cpvImage As Image = New Bitmap(psFileName)
                ' Only the check matters, so the bitmap is disposed at once to release its hold on
                ' the file before the path is stored.
                cpvImage.Dispose()
                treFiles.Nodes.Add(psFileName)
                treFiles.Refresh()
            End If
        Catch ex As Exception
            'Not an image, so try it as a folder
            If phRecurseDirectories <> 2 Then
                ' Mode 2 skips this branch, so a file inside a folder that is not an image is
                ' ignored without an error.
                Dim liUpperBound As Integer
                Dim liFileCount As Integer
                Dim lsPath As String
                Dim pvDirectory As DirectoryInfo
                Dim pvFiles() As FileInfo
                Dim pvDirectories() As DirectoryInfo
                Dim pvSubDirectory As DirectoryInfo
                Dim exDirectory As Exception
                Try
                    pvDirectory = New DirectoryInfo(psFileName)
                    pvFiles = pvDirectory.GetFiles()
                    pvDirectories = pvDirectory.GetDirectories()
                    ' A path such as a drive root already ends with the separator, so one is added
                    ' only when it is missing.
                    If psFileName.EndsWith(Path.DirectorySeparatorChar) Then
                        lsPath = psFileName
                    Else
                        lsPath = psFileName & Path.DirectorySeparatorChar
                    End If
                    liUpperBound = pvFiles.GetLength(0) - 1
                    For liFileCount = 0 To liUpperBound
                        ' Folder contents are added in mode 2, so each file is either added as an
                        ' image or silently ignored.
                        psError &= AddFile(lsPath & pvFiles(liFileCount).Name, 2)
                        StatusLoading(liFileCount + 1, liUpperBound + 1)
                        ' Lets the form repaint the status bar and cursor during long folder
                        ' scans.
                        Application.DoEvents()
                    Next liFileCount
                    For Each pvSubDirectory In pvDirectories
                        ' In mode 0 a subfolder gets mode 2. Its Bitmap attempt fails and mode 2
                        ' stops the folder branch, so subfolders add nothing. Mode 1 passes 1 on,
                        ' so every level is scanned.
                        If phRecurseDirectories = 0 Then
                            psError &= AddFile(lsPath & pvSubDirectory.Name, 2)
                        Else
                            psError &= AddFile(lsPath & pvSubDirectory.Name, phRecurseDirectories)
                        End If
                    Next
                Catch exDirectory
                    ' Reached when the path is neither an image nor a folder that can be listed.
                    ' Errors gathered from files already processed are kept, and this path is
                    ' appended.
                    psError = psError & ControlChars.CrLf & psFileName
                End Try
            End If
        End Try
        Me.Cursor = Cursors.Default
        Return psError
    End Function

    ''' <summary>
    ''' Linear scan of the root nodes only, stopping at the first match. An empty tree gives an
    ''' upper bound of -1, so the loop does not run and the result is False.
    ''' </summary>
    Public Function InTree(ByVal psDataToFind As String, ByVal pvTree As TreeView) As Boolean
        Dim liNodeCount As Integer
        Dim pfFound As Boolean
        Dim liUpperBound As Integer = pvTree.GetNodeCount(False) - 1
        pfFound = False
        For liNodeCount = 0 To liUpperBound
            If pvTree.Nodes(liNodeCount).FullPath = psDataToFind Then
                pfFound = True
                Exit For
            End If
        Next liNodeCount
        Return pfFound
    End Function

    ''' <summary>
    ''' True only for an existing directory. A file path gives False, and a path that DirectoryInfo
    ''' rejects throws and also gives False.
    ''' </summary>
    Public Function IsDir(ByVal psPath As String) As Boolean
        Try
            Dim pvDirectory As New DirectoryInfo(psPath)
            If pvDirectory.Exists Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest size with the source aspect ratio that fits in pvNewSize. E.g. 1600x1200
    ''' into 800x600: 600*1.333 = 800 fits, giving 800x600. With pfAdaptive the limits are also
    ''' tried swapped and the larger area wins, with ties keeping the unswapped fit. 1200x1600 into
    ''' 800x600 gives 450x600 normally but 600x800 swapped, so 600x800 is returned.
    ''' </summary>
    Public Function ResizeDimensions(ByVal pvImageSize As Size, ByVal pvNewSize As Size, Optional ByVal pfAdaptive As Boolean = True) As Size
        Dim ldRatio As Double = pvImageSize.Width / pvImageSize.Height
        Dim lvSize As Size
        ' If the height-limited width fits, the height limit decides; otherwise width decides.
        ' CInt rounds to the nearest whole number. E.g. 1000x333 into 100x100: ratio about 3.003,
        ' 100*3.003 is over 100, so the width is 100 and the height is CInt(33.3) = 33.
        If pvNewSize.Height * ldRatio <= pvNewSize.Width Then
            lvSize.Height = pvNewSize.Height
            lvSize.Width = CInt(pvNewSize.Height * ldRatio)
        Else
            lvSize.Width = pvNewSize.Width
            lvSize.Height = CInt(pvNewSize.Width / ldRatio)
        End If
        Dim lvRotatedSize As Size
        Dim lvResult As Size
        If pfAdaptive Then
            'Try the rotated limits and keep the larger result
            lvRotatedSize = Me.ResizeDimensions(pvImageSize, New Size(pvNewSize.Height, pvNewSize.Width), False)
            If lvSize.Width * lvSize.Height >= lvRotatedSize.Width * lvRotatedSize.Height Then
                lvResult = lvSize
            Else
                lvResult = lvRotatedSize
            End If
        Else
            lvResult = lvSize
        End If
        Return lvResult
    End Function

    ''' <summary>
    ''' Scales with the Bitmap constructor. If that throws, for example for a zero size, the source
    ''' object itself is returned, so callers compare references before disposing the result.
    ''' </summary>
    Public Shared Function ResizePicture(ByVal pvSourceImage As Image, ByVal pvNewSize As Size) As Image
        Dim cpvResult As Image
        Try
            cpvResult = New Bitmap(pvSourceImage, pvNewSize.Width, pvNewSize.Height)
        Catch ex As Exception
            cpvResult = pvSourceImage
        End Try
        Return cpvResult
    End Function

    ''' <summary>
    ''' Case-insensitive MIME match against the installed GDI+ encoders. Returns Nothing if none
    ''' matches.
    ''' </summary>
    Public Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim pvResult As ImageCodecInfo
        Dim liEncoder As Integer
        Dim pvEncoders() As ImageCodecInfo = ImageCodecInfo.GetImageEncoders()
        pvResult = Nothing
        For liEncoder = 0 To pvEncoders.Length - 1
            If pvEncoders(liEncoder).MimeType.ToLower = mimeType.ToLower Then
                pvResult = pvEncoders(liEncoder)
                Exit For
            End If
        Next liEncoder
        Return pvResult
    End Function

    Public Function SavePicture(ByVal pvSourceImage As Image, ByVal psFileName As String, ByVal pvImageFormat As ImageFormat, Optional ByVal plImageQuality As Long = 100) As Boolean
        Try
            Dim pvCodec As ImageCodecInfo
            Dim pvParameters As New EncoderParameters(1)
            ' ImageFormat.Jpeg.ToString gives "Jpeg", so the lookup key becomes "image/jpeg".
            pvCodec = GetEncoderInfo("image/" & pvImageFormat.ToString.ToLower)
            ' Quality is passed as a Long, taken from the slider's value in this form.
            pvParameters.Param(0) = New EncoderParameter(Encoder.Quality, plImageQuality)
            ' Any exception from the encoder lookup or the save is turned into a False result by
            ' the Catch below.
            pvSourceImage.Save(psFileName, pvCodec, pvParameters)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub treFiles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treFiles.AfterSelect
        Try
            ' The new picture is opened before the previous preview is disposed, so a file that can
            ' no longer be opened leaves a valid preview to paint; disposing frees the previous file.
            Dim cpvNewImage As Image = New Bitmap(treFiles.SelectedNode.FullPath)
            If Not (imgPreview.Image Is Nothing) Then
                imgPreview.Image.Dispose()
            End If
            imgPreview.Image = cpvNewImage
            ' The non-adaptive fit scales to the largest size that fits the default box, so a
            ' small image gets a box larger than itself. E.g. 100x50 into 200x150 gives 200x100.
            imgPreview.Size = ResizeDimensions(imgPreview.Image.Size, fvDefaultImageSize, False)
            CenterPreview()
            StatusDisplaying()
        Catch ex As Exception
            MessageBox.Show("The following image can no longer be opened:" & ControlChars.CrLf & _
                            treFiles.SelectedNode.FullPath & ControlChars.CrLf & ControlChars.CrLf & _
                            "It will be removed from this list.", "Sorry...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Removes the selected node. Through mnuContextRemove_Click, DefaultImage then decides
            ' what to show next.
            mnuContextRemove_Click(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for both drop targets. Only file drops show the copy cursor, so other data
    ''' cannot be dropped.
    ''' </summary>
    Public Sub ShowDragIcon(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treFiles.DragEnter, txtOutputFolder.DragEnter
        'Display the drag icon
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Handles double-clicks on the preview or the list, and the Open menu item. Shell execution
    ''' opens the file with whatever program the system has associated with its type. With no
    ''' selection nothing happens.
    ''' </summary>
    Private Sub imgPreview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPreview.DoubleClick, mnuContextOpen.Click, treFiles.DoubleClick
        Dim cpvImageProcess As New Process
        'Open the selected node in its default editor
        If Not (treFiles.SelectedNode Is Nothing) Then
            cpvImageProcess.StartInfo.FileName = treFiles.SelectedNode.FullPath
            cpvImageProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            cpvImageProcess.StartInfo.UseShellExecute = True
            cpvImageProcess.Start()
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim phDirectories As Int16
        Dim asFiles() As String
        Dim lUpperBound As Integer
        Dim lFileCount As Integer
        Dim psError As String = ""

        ' Element 0 is the executable's own path, so the loading loop below starts at 1.
        asFiles = Environment.GetCommandLineArgs
        'get the count of objects
        lUpperBound = asFiles.GetLength(0) - 1
        ' The form's designed size becomes its minimum, so the preview area cannot be squeezed
        ' smaller.
        MinimumSize = Size
        ' The executable's folder with a trailing separator. It is the source folder for the
        ' template copies in cmdCreateAlbum_Click.
        fsAppPath = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
        mnuContextRemoveCustom.Visible = False
        lblImageQualityValue.Text = sldImageQuality.Value.ToString
        'Initialize variables
        fvDefaultImage = CType(imgPreview.Image.Clone, Image)
        fvDefaultImageSize = imgPreview.Size
        fvDefaultImagePosition.X = Me.Width - imgPreview.Left
        fvDefaultImagePosition.Y = imgPreview.Top
        'Update the image quality user control 
        sldImageQuality_ValueChanged(Nothing, Nothing)
        'Center the preview
        CenterPreview()
        'Set the status to ready
        StatusReady()
        ' Shows the form and pumps messages before loading the arguments, so the window is visible
        ' while a long command-line list loads.
        Me.Visible = True
        Application.DoEvents()

        If chkRecurseSubdirectories.Checked Then
            phDirectories = 1
        Else
            phDirectories = 0
        End If

        For lFileCount = 1 To lUpperBound
            psError &= AddFile(asFiles(lFileCount), phDirectories)
            ' Arguments start at index 1, so the current index is already the 1-based position and
            ' the upper bound is the total.
            StatusLoading(lFileCount, lUpperBound)
        Next lFileCount
        If psError.Length > 0 Then
            MessageBox.Show(("The following files could not be opened as images:" & psError), "Sorry...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        DefaultImage()
    End Sub

    Public Sub CenterPreview()
        ' Centers the preview inside the recorded default box. E.g. form width 800 and stored
        ' offset 300 put the box's left edge at 500. A 200-wide box and a 100-wide image then give
        ' a left edge of 500 + 50 = 550.
        imgPreview.Left = CInt(Me.Width - fvDefaultImagePosition.X + (fvDefaultImageSize.Width / 2 - imgPreview.Width / 2))
        imgPreview.Top = CInt(fvDefaultImagePosition.Y + (fvDefaultImageSize.Height / 2 - imgPreview.Height / 2))
    End Sub

    '------------------------------------------------------------------------------
    '- Presentation layer support methods
    '------------------------------------------------------------------------------
    Private Sub cmdAddFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddFolder.Click
        dlgFolders.Description = ControlChars.CrLf & "Select a folder containing images:"
        dlgFolders.ShowNewFolderButton = False
        ' Cancel leaves the list unchanged and skips DefaultImage.
        If dlgFolders.ShowDialog = DialogResult.Cancel Then Exit Sub
        Dim phDirectories As Int16
        Dim psError As String
        If chkRecurseSubdirectories.Checked Then
            phDirectories = 1
        Else
            phDirectories = 0
        End If
        ' The selected folder is passed as one item. Its Bitmap attempt fails, so AddFile takes
        ' the folder branch.
        psError = AddFile(dlgFolders.SelectedPath, phDirectories)
        If psError.Length > 0 Then
            MessageBox.Show(("The following files could not be opened as images:" & psError), "Sorry...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        DefaultImage()
    End Sub

    Private Sub sldImageQuality_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldImageQuality.ValueChanged
        lblImageQualityValue.Text = sldImageQuality.Value.ToString
        ' Below 25 the label turns dark red. lblImageQualityValue_Click uses that color as its
        ' flag for showing the notice.
        If sldImageQuality.Value < 25 Then
            'Warning
            lblImageQualityValue.ForeColor = Color.DarkRed
            picQualityWarning.Visible = True
        Else
            lblImageQualityValue.ForeColor = SystemColors.ControlText
            picQualityWarning.Visible = False
        End If
    End Sub

    Private Sub txtOutputFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtOutputFolder.DragDrop
        ' If the data includes a file name array then use the first string in the
        ' array to set the text in the box.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only the first dropped path is used, even if several were dropped.
            If IsDir(CType(e.Data.GetData(DataFormats.FileDrop), String())(0)) Then
                txtOutputFolder.Text = CType(e.Data.GetData(DataFormats.FileDrop), String())(0)
            ElseIf MessageBox.Show("Do you want to use the folder that this file is in?", "Not a Folder...", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
                txtOutputFolder.Text = CType(e.Data.GetData(DataFormats.FileDrop), String())(0)
                ' Cuts from the last separator to the end, leaving the containing folder. E.g.
                ' "C:\pics\a.jpg" has its last separator at index 7 and length 13, so 6 characters
                ' are removed, giving "C:\pics".
                txtOutputFolder.Text = txtOutputFolder.Text.Remove(txtOutputFolder.Text.LastIndexOf(Path.DirectorySeparatorChar), txtOutputFolder.TextLength - txtOutputFolder.Text.LastIndexOf(Path.DirectorySeparatorChar))
            End If
            ' Puts the caret at the end so the tail of a long path stays visible.
            txtOutputFolder.SelectionStart = txtOutputFolder.TextLength
        End If
    End Sub

    Private Sub cmdSelectOutputFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectOutputFolder.Click
        If txtOutputFolder.Text.Length <> 0 Then
            dlgFolders.SelectedPath = txtOutputFolder.Text
        End If
        dlgFolders.SelectedPath = txtOutputFolder.Text
        dlgFolders.Description = ControlChars.CrLf & "The Photo Album will be saved in the folder you select:"
        dlgFolders.ShowNewFolderButton = True
        ' Changing the text fires TextChanged, which re-evaluates whether Create Album is enabled.
        If dlgFolders.ShowDialog = DialogResult.OK Then
            txtOutputFolder.Text = dlgFolders.SelectedPath
            txtOutputFolder.SelectionStart = txtOutputFolder.TextLength
        End If
    End Sub

    Private Sub treFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treFiles.MouseUp
        If e.Button = MouseButtons.Right Then
            ' A right-click selects the node under the pointer first. That fires AfterSelect, so
            ' the preview follows the node the menu acts on.
            If Not treFiles.GetNodeAt(e.X, e.Y) Is Nothing Then
                treFiles.SelectedNode = treFiles.GetNodeAt(e.X, e.Y)
            End If

            ' A click on empty space keeps any earlier selection, and the menu items stay enabled
            ' for it.
            If Not (treFiles.SelectedNode Is Nothing) Then
                mnuContextRemove.Enabled = True
                mnuContextRemoveAll.Enabled = True
                mnuContextRemoveCustom.Enabled = True
                mnuContextOpen.Enabled = True
            Else
                mnuContextRemove.Enabled = False
                mnuContextRemoveAll.Enabled = False
                mnuContextRemoveCustom.Enabled = False
                mnuContextOpen.Enabled = False
            End If
            mnuContext.Show(treFiles, New Point(e.X, e.Y))
        End If
    End Sub

    '------------------------------------------------------------------------------
    '- Status bar
    '------------------------------------------------------------------------------
    Public Sub StatusReady()
        ' Ready and Displaying also refresh the Create Album button, while the Loading and
        ' Processing updates do not.
        panOperation.Text = "Ready..."
        panProgress.Text = ""
        panDescription.Text = ""
        EnableDisableCreateAlbum()
    End Sub

    Public Sub StatusLoading(ByVal piImageNumber As Integer, ByVal piTotalImages As Integer)
        panOperation.Text = "Loading Image..."
        panProgress.Text = piImageNumber.ToString & " of " & piTotalImages.ToString
        panDescription.Text = ""
    End Sub

    Public Sub StatusDisplaying()
        panOperation.Text = "Displaying Image..."
        ' Requires a selected node and a loaded preview image. It is called only after AfterSelect
        ' has set both, or while a node is already selected.
        panProgress.Text = (treFiles.SelectedNode.Index + 1).ToString & " of " & treFiles.GetNodeCount(False).ToString
        panDescription.Text = "Dimensions: " & imgPreview.Image.Width.ToString & " x " & imgPreview.Image.Height.ToString & " pixels "
        EnableDisableCreateAlbum()
    End Sub

    Public Sub StatusProcessing(ByVal piImageNumber As Integer, ByVal piTotalImages As Integer)
        panOperation.Text = "Processing Image..."
        panProgress.Text = piImageNumber.ToString & " of " & piTotalImages.ToString
        panDescription.Text = ""
    End Sub

    Public Sub DefaultImage()
        ' With an empty list, the current preview is disposed and replaced with a fresh copy of
        ' the default picture at its own size.
        If treFiles.GetNodeCount(False) = 0 Then
            imgPreview.Image.Dispose()
            imgPreview.Image = New Bitmap(fvDefaultImage)
            imgPreview.Size = imgPreview.Image.Size
            StatusReady()
            CenterPreview()
        ElseIf treFiles.SelectedNode Is Nothing Then
            ' Setting SelectedNode fires AfterSelect, which loads the preview and updates the
            ' status. Focus makes the selection visible.
            treFiles.SelectedNode = treFiles.Nodes(0)
            treFiles.Focus()
        Else
            StatusDisplaying()
        End If
    End Sub

    Public Sub EnableDisableCreateAlbum()
        ' Create Album needs at least one image, an output folder and a title. And is not
        ' short-circuited, so all three tests run.
        If treFiles.GetNodeCount(False) > 0 And txtOutputFolder.Text.Length > 0 And txtAlbumTitle.Text.Length > 0 Then
            cmdCreateAlbum.Enabled = True
        Else
            cmdCreateAlbum.Enabled = False
        End If
    End Sub

    Private Sub mnuContextRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextRemove.Click
        ' Requires a selected node. The menu item is enabled only with one, and KeyDown checks for
        ' it first.
        treFiles.SelectedNode.Remove()
        DefaultImage()
    End Sub

    Private Sub mnuContextRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextRemoveAll.Click
        ' After clearing, DefaultImage falls into its empty-list case and restores the default
        ' picture.
        treFiles.Nodes.Clear()
        DefaultImage()
    End Sub

    Private Sub treFiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treFiles.KeyDown
        If Not treFiles.SelectedNode Is Nothing Then
            If e.KeyCode = Keys.Apps Then
                'Menu Key pressed
                Dim xPoint As Integer = treFiles.SelectedNode.Bounds.Left
                Dim yPoint As Integer = treFiles.SelectedNode.Bounds.Bottom - 1
                If xPoint < 0 Then
                    xPoint = 0
                End If
                If yPoint < 0 Then
                    yPoint = 0
                End If
                ' Reuses the right-click path with a synthetic event, so the keyboard menu gets
                ' the same enabling logic.
                treFiles_MouseUp(Nothing, New MouseEventArgs(MouseButtons.Right, 1, xPoint, yPoint, 0))
            ElseIf e.KeyCode = Keys.Delete And Not e.Shift Then
                'Delete Key Pressed
                mnuContextRemove_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Delete And e.Shift Then
                'Shift+Delete Key Pressed
                mnuContextRemoveAll_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Enter And (e.Control Or e.Alt) Then
                'Ctrl+Enter or Alt+Enter Pressed
                imgPreview_DoubleClick(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the four size boxes and the output folder, then processes each listed image into
    ''' album_files. It writes photos.js, copies the template files, and writes album.html and
    ''' page_01.htm.
    ''' </summary>
    Private Sub cmdCreateAlbum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCreateAlbum.Click
        Dim cpvImage As Image
        Dim cpvResized As Image
        Dim liNameStart As Integer
        Dim liNameEnd As Integer
        Dim liFileNumber As Integer
        Dim lsFileName As String
        Dim lsThumbName As String
        Dim lsJsImages As String
        Dim lsJsSizes As String
        Dim lsThumbNames As String
        Dim lsSavedImageName As String
        Dim lsAlbumDir As String
        Dim lvAlbumFile As StreamWriter
        Dim lvAlbumFileHtml As StreamWriter
        Dim lvAlbumFirstPage As StreamWriter
        Dim lsError As String
        Dim lvImageMaxSize As Size
        Dim lvThumbMaxSize As Size
        Dim lvImageFinalSize As Size
        Dim liFiles As Integer
        Dim liCopyCount As Int16

        liFiles = 0
        cpvImage = Nothing
        lsError = ""
        lsJsImages = "var gsIMAGES = new Array("
        lsJsSizes = "var giSIZEXY = new Array("
        '-Get the image size limits
        Try
            ' A leading sign is not allowed, so negative input throws and is rejected. Spaces and
            ' group separators of the current culture are accepted, so "1,024" parses as 1024.
            lvImageMaxSize.Width = Int32.Parse(txtImageSizeX.Text, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowThousands)
        Catch
            MessageBox.Show("Please use only positive, whole numbers for the Maximum Image Size.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            txtImageSizeX.Focus()
            txtImageSizeX.SelectAll()
            Exit Sub
        End Try
        Try
            lvImageMaxSize.Height = Int32.Parse(txtImageSizeY.Text, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowThousands)
        Catch
            MessageBox.Show("Please use only positive, whole numbers for the Maximum Image Size.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            txtImageSizeY.Focus()
            txtImageSizeY.SelectAll()
            Exit Sub
        End Try
        Try
            lvThumbMaxSize.Width = Int32.Parse(txtThumbSizeX.Text, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowThousands)
        Catch
            MessageBox.Show("Please use only positive, whole numbers for the Maximum Thumbnail Size.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            txtThumbSizeX.Focus()
            txtThumbSizeX.SelectAll()
            Exit Sub
        End Try
        Try
            lvThumbMaxSize.Height = Int32.Parse(txtThumbSizeY.Text, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowThousands)
        Catch
            MessageBox.Show("Please use only positive, whole numbers for the Maximum Thumbnail Size.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            txtThumbSizeY.Focus()
            txtThumbSizeY.SelectAll()
            Exit Sub
        End Try
        '-Get and check the album directory
        If IsDir(txtOutputFolder.Text) Then
            If Not txtOutputFolder.Text.EndsWith(Path.DirectorySeparatorChar) Then
                lsAlbumDir = txtOutputFolder.Text & Path.DirectorySeparatorChar & "album_files" & Path.DirectorySeparatorChar
            Else
                lsAlbumDir = txtOutputFolder.Text & "album_files" & Path.DirectorySeparatorChar
            End If
            If Not IsDir(lsAlbumDir) Then
                MkDir(lsAlbumDir)
            End If
        Else
            MessageBox.Show("The Output Folder does not exist.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOutputFolder.Focus()
            txtOutputFolder.SelectAll()
            Exit Sub
        End If

        ' Each root node is processed on its own, and a failure in one is caught and reported
        ' without stopping the rest.
        For liFileNumber = 0 To treFiles.GetNodeCount(False) - 1
            StatusProcessing(liFileNumber + 1, treFiles.GetNodeCount(False))
            Try
                ' The previous iteration's image is released here, and the last one after the
                ' loop.
                If Not cpvImage Is Nothing Then
                    cpvImage.Dispose()
                End If
                cpvImage = New Bitmap(treFiles.Nodes.Item(liFileNumber).FullPath)
                'Get file name
                liNameStart = treFiles.Nodes.Item(liFileNumber).FullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1
                lsFileName = treFiles.Nodes.Item(liFileNumber).FullPath.Substring(liNameStart, treFiles.Nodes.Item(liFileNumber).FullPath.LastIndexOf(".") - liNameStart)
                lsFileName &= ".jpg"
                ' Every name is quoted and followed by a comma, a space and CrLf. The trimming and
                ' the thumbnail splitting below depend on exactly this separator.
                lsJsImages &= """" & lsFileName & """, " & ControlChars.NewLine
                ' The test below resizes when either side exceeds its limit and, with Adaptive on,
                ' the image also breaks the swapped limits. E.g. limits 800x600 and an image of
                ' 600x800: 800 > 600, but 600 > 600 and 800 > 800 both fail, so the image is kept
                ' at 600x800.
                lsSavedImageName = lsAlbumDir & lsFileName
                'If necessary, re-size and save full image
                If (cpvImage.Width > lvImageMaxSize.Width Or _
                   cpvImage.Height > lvImageMaxSize.Height) And _
                   (chkImageAdaptive.Checked = False Or _
                   (cpvImage.Width > lvImageMaxSize.Height Or _
                    cpvImage.Height > lvImageMaxSize.Width)) Then
                    'Resizing is necessary
                    If treFiles.Nodes.Item(liFileNumber).FullPath = lsSavedImageName Then
                        ' This only records an error. The save below still runs.
                        lsError &= ControlChars.NewLine & "Could not save: " & lsSavedImageName
                    End If
                    ' Reached when either side exceeds its limit and, with Adaptive on, also exceeds
                    ' the swapped limit, so the fit below never enlarges.
                    lvImageFinalSize = ResizeDimensions(cpvImage.Size, lvImageMaxSize, chkImageAdaptive.Checked)
                    ' Width and height are appended as a pair, so the name at position i has its
                    ' size at positions 2i and 2i+1.
                    lsJsSizes &= lvImageFinalSize.Width.ToString & ", " & lvImageFinalSize.Height.ToString & ", " & ControlChars.NewLine
                    cpvResized = ResizePicture(cpvImage, lvImageFinalSize)
                    If SavePicture(cpvResized, lsSavedImageName, ImageFormat.Jpeg, sldImageQuality.Value) Then
                        liFiles += 1
                    Else
                        lsError &= ControlChars.NewLine & "Could not save: " & lsSavedImageName
                    End If
                    ' ResizePicture can return the source itself. Disposing it here would destroy
                    ' the image that the thumbnail step still needs.
                    If Not cpvResized Is cpvImage Then cpvResized.Dispose()
                Else
                    'Resizing/reformatting is not necessary
                    lsJsSizes &= cpvImage.Width.ToString & ", " & cpvImage.Height.ToString & ", " & ControlChars.NewLine
                    ' Even without resizing, the image is re-encoded as JPEG at the chosen
                    ' quality.
                    If SavePicture(cpvImage, lsSavedImageName, ImageFormat.Jpeg, sldImageQuality.Value) Then
                        liFiles += 1
                    Else
                        lsError &= ControlChars.NewLine & "Could not save: " & lsSavedImageName
                    End If
                End If
                'Create and save the thumbnail
                lvImageFinalSize = ResizeDimensions(cpvImage.Size, lvThumbMaxSize, True)
                If Not chkThumbAspectRatio.Checked Then lvImageFinalSize = lvThumbMaxSize
                ' Thumbnails use the adaptive fit, whatever the Adaptive box says, or exactly the
                ' Maximum Thumbnail Size when Maintain Aspect Ratio is off. They share the image
                ' quality setting.
                cpvResized = ResizePicture(cpvImage, lvImageFinalSize)
                If SavePicture(cpvResized, lsAlbumDir & "TN_" & lsFileName, ImageFormat.Jpeg, sldImageQuality.Value) = False Then
                    lsError &= ControlChars.NewLine & "Could not save thumbnail: TN_" & lsSavedImageName
                End If
                If Not cpvResized Is cpvImage Then cpvResized.Dispose()
            Catch
                ' Catches a failed open, a name without a dot (which gives Substring a negative
                ' length) or any other failure for this file.
                lsError &= ControlChars.NewLine & "Could not open: " & treFiles.Nodes.Item(liFileNumber).FullPath
            End Try
        Next liFileNumber
        If Not cpvImage Is Nothing Then
            cpvImage.Dispose()
        End If
        ' Each entry ends with a comma, a space and CrLf. So this trims the last separator, if
        ' any entry was added, before closing the array.
        lsJsImages = lsJsImages.TrimEnd(","c, " "c, ControlChars.Cr, ControlChars.Lf) & ");" & ControlChars.CrLf
        lsJsSizes = lsJsSizes.TrimEnd(","c, " "c, ControlChars.Cr, ControlChars.Lf) & ");"
        'The photos.js file must be written otherwise nothing will work
        lvAlbumFile = New StreamWriter(lsAlbumDir & "photos.js", False)
        ' photos.js is overwritten on each run. It holds three fixed default variables followed by
        ' the two arrays.
        lvAlbumFile.Write("// Constant variables that are required by ""album.js"", but vary from album to album" & ControlChars.NewLine & _
                            ControlChars.Tab & ControlChars.Tab & "var gsDEFAULT_IMAGE = ""0"";" & ControlChars.NewLine & _
                            ControlChars.Tab & ControlChars.Tab & "var gsDEFAULT_HOME = ""album.html"";" & ControlChars.NewLine & _
                            ControlChars.Tab & ControlChars.Tab & "var gsDEFAULT_OTHER = """";" & ControlChars.NewLine)
        lvAlbumFile.Write(lsJsImages & lsJsSizes)
        lvAlbumFile.Close()
        ' Processing errors are shown before the templates are copied and the pages are written.
        If lsError.Length > 0 Then
            MessageBox.Show("The following errors occurred during processing:" & lsError, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

        ' Or is not short-circuited, so both copies always run and the message shows when either
        ' fails. .gpat files go to the output folder and .gpac files into album_files, with
        ' that extension removed from the name. E.g. a template x.css.gpac arrives as x.css.
        If CopyFiles(fsAppPath, txtOutputFolder.Text, "*.gpat", True, ".gpat") = False Or _
           CopyFiles(fsAppPath, lsAlbumDir, "*.gpac", True, ".gpac") = False Then
            'Error copying file...
            MessageBox.Show("Error copying album template file. Unable to create or overwrite destination file.", "Error...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' Opened in append mode, so these lines go after any existing album.html, such as one just
        ' copied from a .gpat template.
        lvAlbumFileHtml = New StreamWriter(txtOutputFolder.Text & Path.DirectorySeparatorChar & "album.html", True)
        ' page_01.htm is overwritten on each run.
        lvAlbumFirstPage = New StreamWriter(lsAlbumDir & "page_01.htm", False)

        '--- album.html ---
        lvAlbumFileHtml.Write("<h2>Welcome to the " & txtAlbumTitle.Text & " Photo Album</h2>" & ControlChars.NewLine)

        '--- page_01.html ---
        lvAlbumFirstPage.Write("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 3.2 Final//EN"">" & ControlChars.NewLine & _
                        "<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=us-ascii""><title>Photo Album</title></head><body bgcolor=""#BBBBBB""><h2>Welcome to the " & txtAlbumTitle.Text & " Photo Album</h2><table align=""center""><tr>" & ControlChars.NewLine)
        ' Cuts the 25-character "var gsIMAGES = new Array(" prefix and the first name's opening
        ' quote. Then it drops the closing quote, ")", ";" and CrLf from the end. Finally it adds
        ' the separator back so every name ends with it. With a.jpg and b.jpg the text becomes:
        ' a.jpg", CrLf "b.jpg", CrLf " and each pass below takes the text before the 6-character
        ' separator and removes both. With no image saved the list is not read.
        If liFiles > 0 Then
            lsThumbNames = lsJsImages.Remove(0, 26)
            lsThumbNames = lsThumbNames.Remove(lsThumbNames.Length - 5, 5)
            lsThumbNames &= """, " & ControlChars.NewLine & """"
        End If
        liNameEnd = 0
        ' Each outer pass writes up to five cells and then a row break. E.g. 7 saved images give
        ' passes at 0 and 5: cells 0–4, a break, cells 5–6, a break. With exactly 5 images the
        ' second pass writes only a break, and with 0 images only one break is written.
        For liFileNumber = 0 To liFiles Step 5
            For liCopyCount = 0 To 4
                If liFileNumber + liCopyCount < liFiles Then
                    ' Takes the text before the next 6-character separator as the name. The
                    ' separator is then removed along with the name.
                    liNameEnd = lsThumbNames.IndexOf(""", " & ControlChars.NewLine & """")
                    lsThumbName = lsThumbNames.Substring(0, liNameEnd)
                    lsThumbNames = lsThumbNames.Remove(0, liNameEnd + 6)
                    'Album page 1 table cell code
                    lvAlbumFirstPage.Write("<td align=""center"" valign=""middle""><a href=""" & lsThumbName & """><img src=""TN_" & lsThumbName & """ alt=""""></a></td>")
                    'album.html DIV code
                    lvAlbumFileHtml.Write(ControlChars.Tab & "<div class=""photosquare""><a href=""./album_files/page.html?imagenumber=" & (liFileNumber + liCopyCount).ToString & "&amp;home=album.html&amp;other=&amp;hist=#" & (liFileNumber + liCopyCount).ToString & """><img src=""./album_files/TN_" & lsThumbName & """ alt="""" /></a></div>" & ControlChars.NewLine)
                End If
            Next liCopyCount
            lvAlbumFirstPage.Write("</tr><tr>" & ControlChars.NewLine)
        Next liFileNumber
        'Album.html ending code
        lvAlbumFileHtml.Write(ControlChars.NewLine & "</body>" & ControlChars.NewLine & "</html>" & ControlChars.NewLine)
        'page_01.html ending code
        lvAlbumFirstPage.Write(ControlChars.CrLf & "</tr></table></body><!-- saved from url=(0014)about:internet --></html>" & ControlChars.CrLf)

        ' Closing flushes both writers. Until then the HTML may not be on disk.
        lvAlbumFileHtml.Close()
        lvAlbumFirstPage.Close()
        ' Returns the status bar to the selected image after the work is done.
        StatusDisplaying()
    End Sub

    ''' <summary>
    ''' Adds a trailing separator to the destination and copies every file matching the pattern.
    ''' Replace removes each occurrence of psRemoveFromName in the name, not only a trailing one.
    ''' The first failed copy stops the loop and gives False, and files copied before it stay.
    ''' </summary>
    Public Function CopyFiles(ByVal psSourceDir As String, ByVal psDestDir As String, Optional ByVal psPattern As String = "*.*", Optional ByVal pfOverwrite As Boolean = False, Optional ByVal psRemoveFromName As String = "") As Boolean
        If Not psDestDir.EndsWith(Path.DirectorySeparatorChar) Then
            psDestDir &= Path.DirectorySeparatorChar
        End If
        Dim pfResult As Boolean
        Dim liUpperBound As Integer
        Dim liFileCount As Integer
        Dim pvDirectory As DirectoryInfo
        Dim pvFiles() As FileInfo
        Dim ex As Exception
        Try
            pvDirectory = New DirectoryInfo(psSourceDir)
            pvFiles = pvDirectory.GetFiles(psPattern)
            liUpperBound = pvFiles.GetLength(0) - 1
            For liFileCount = 0 To liUpperBound
                File.Copy(pvFiles(liFileCount).FullName, psDestDir & pvFiles(liFileCount).Name.Replace(psRemoveFromName, ""), pfOverwrite)
            Next liFileCount
            pfResult = True
        Catch ex
            pfResult = False
        End Try
        Return pfResult
    End Function

    Private Sub lblImageQualityValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblImageQualityValue.Click, picQualityWarning.Click
        ' The label's dark red color, set when the slider is below 25, is the only signal that the
        ' notice applies.
        If Color.DarkRed.Equals(lblImageQualityValue.ForeColor) Then
            MessageBox.Show("Values lower than 25 can result in extremely poor quality images." & ControlChars.CrLf & "Values of 50 or more will produce better results.", "Notice...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    '------------------------------------------------------------------------------
    '- TextChanged events
    '------------------------------------------------------------------------------
    Private Sub txtOutputFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputFolder.TextChanged
        ' The output folder is one of the three conditions for enabling Create Album.
        EnableDisableCreateAlbum()
    End Sub

    Private Sub txtAlbumTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlbumTitle.TextChanged
        ' The album title is one of the three conditions for enabling Create Album.
        EnableDisableCreateAlbum()
    End Sub
End Class
