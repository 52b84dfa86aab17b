Option Strict On
Option Explicit On 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dlgFolders As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents treFiles As System.Windows.Forms.TreeView
    Friend WithEvents ilsImages As System.Windows.Forms.ImageList
    Friend WithEvents chkRecurseSubdirectories As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAddFolder As System.Windows.Forms.Button
    Friend WithEvents fraOutput As System.Windows.Forms.GroupBox
    Friend WithEvents lblAlbumTitle As System.Windows.Forms.Label
    Friend WithEvents sldImageQuality As System.Windows.Forms.TrackBar
    Friend WithEvents lblImageQualityValue As System.Windows.Forms.Label
    Friend WithEvents cmdSelectOutputFolder As System.Windows.Forms.Button
    Friend WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputFolder As System.Windows.Forms.Label
    Friend WithEvents fraImages As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlbumTitle As System.Windows.Forms.TextBox
    Friend WithEvents fraSettings As System.Windows.Forms.GroupBox
    Friend WithEvents txtThumbSizeX As System.Windows.Forms.TextBox
    Friend WithEvents chkImageAdaptive As System.Windows.Forms.CheckBox
    Friend WithEvents txtImageSizeY As System.Windows.Forms.TextBox
    Friend WithEvents txtImageSizeX As System.Windows.Forms.TextBox
    Friend WithEvents lblImageMaxSize As System.Windows.Forms.Label
    Friend WithEvents lblImageX As System.Windows.Forms.Label
    Friend WithEvents lblImagePixels As System.Windows.Forms.Label
    Friend WithEvents lblThumbMaxSize As System.Windows.Forms.Label
    Friend WithEvents lblImageQuality As System.Windows.Forms.Label
    Friend WithEvents lblThumbPixels As System.Windows.Forms.Label
    Friend WithEvents lblThumbX As System.Windows.Forms.Label
    Friend WithEvents txtThumbSizeY As System.Windows.Forms.TextBox
    Friend WithEvents chkThumbAspectRatio As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCreateAlbum As System.Windows.Forms.Button
    Friend WithEvents imgPreview As System.Windows.Forms.PictureBox
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuContextRemove As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextRemoveAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextRemoveCustom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextCancel As System.Windows.Forms.MenuItem
    Friend WithEvents staMessage As System.Windows.Forms.StatusBar
    Friend WithEvents panOperation As System.Windows.Forms.StatusBarPanel
    Friend WithEvents panProgress As System.Windows.Forms.StatusBarPanel
    Friend WithEvents panDescription As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuContextLineSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextLineSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents picQualityWarning As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.dlgFolders = New System.Windows.Forms.FolderBrowserDialog
        Me.treFiles = New System.Windows.Forms.TreeView
        Me.ilsImages = New System.Windows.Forms.ImageList(Me.components)
        Me.fraImages = New System.Windows.Forms.GroupBox
        Me.chkRecurseSubdirectories = New System.Windows.Forms.CheckBox
        Me.cmdAddFolder = New System.Windows.Forms.Button
        Me.fraOutput = New System.Windows.Forms.GroupBox
        Me.cmdSelectOutputFolder = New System.Windows.Forms.Button
        Me.txtOutputFolder = New System.Windows.Forms.TextBox
        Me.txtAlbumTitle = New System.Windows.Forms.TextBox
        Me.cmdCreateAlbum = New System.Windows.Forms.Button
        Me.lblAlbumTitle = New System.Windows.Forms.Label
        Me.lblOutputFolder = New System.Windows.Forms.Label
        Me.fraSettings = New System.Windows.Forms.GroupBox
        Me.picQualityWarning = New System.Windows.Forms.PictureBox
        Me.lblImageQualityValue = New System.Windows.Forms.Label
        Me.sldImageQuality = New System.Windows.Forms.TrackBar
        Me.txtThumbSizeX = New System.Windows.Forms.TextBox
        Me.chkImageAdaptive = New System.Windows.Forms.CheckBox
        Me.txtImageSizeY = New System.Windows.Forms.TextBox
        Me.txtImageSizeX = New System.Windows.Forms.TextBox
        Me.lblImageMaxSize = New System.Windows.Forms.Label
        Me.lblImageX = New System.Windows.Forms.Label
        Me.lblImagePixels = New System.Windows.Forms.Label
        Me.lblThumbMaxSize = New System.Windows.Forms.Label
        Me.lblImageQuality = New System.Windows.Forms.Label
        Me.lblThumbPixels = New System.Windows.Forms.Label
        Me.lblThumbX = New System.Windows.Forms.Label
        Me.txtThumbSizeY = New System.Windows.Forms.TextBox
        Me.chkThumbAspectRatio = New System.Windows.Forms.CheckBox
        Me.imgPreview = New System.Windows.Forms.PictureBox
        Me.mnuContext = New System.Windows.Forms.ContextMenu
        Me.mnuContextRemove = New System.Windows.Forms.MenuItem
        Me.mnuContextRemoveAll = New System.Windows.Forms.MenuItem
        Me.mnuContextRemoveCustom = New System.Windows.Forms.MenuItem
        Me.mnuContextLineSeperator1 = New System.Windows.Forms.MenuItem
        Me.mnuContextOpen = New System.Windows.Forms.MenuItem
        Me.mnuContextLineSeperator2 = New System.Windows.Forms.MenuItem
        Me.mnuContextCancel = New System.Windows.Forms.MenuItem
        Me.staMessage = New System.Windows.Forms.StatusBar
        Me.panOperation = New System.Windows.Forms.StatusBarPanel
        Me.panProgress = New System.Windows.Forms.StatusBarPanel
        Me.panDescription = New System.Windows.Forms.StatusBarPanel
        Me.fraImages.SuspendLayout()
        Me.fraOutput.SuspendLayout()
        Me.fraSettings.SuspendLayout()
        CType(Me.sldImageQuality, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treFiles
        '
        Me.treFiles.AllowDrop = True
        Me.treFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treFiles.FullRowSelect = True
        Me.treFiles.HideSelection = False
        Me.treFiles.ImageList = Me.ilsImages
        Me.treFiles.Location = New System.Drawing.Point(16, 120)
        Me.treFiles.Name = "treFiles"
        Me.treFiles.ShowLines = False
        Me.treFiles.ShowRootLines = False
        Me.treFiles.Size = New System.Drawing.Size(216, 248)
        Me.treFiles.Sorted = True
        Me.treFiles.TabIndex = 2
        '
        'ilsImages
        '
        Me.ilsImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilsImages.ImageStream = CType(resources.GetObject("ilsImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'fraImages
        '
        Me.fraImages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraImages.Controls.Add(Me.chkRecurseSubdirectories)
        Me.fraImages.Controls.Add(Me.cmdAddFolder)
        Me.fraImages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraImages.Location = New System.Drawing.Point(16, 16)
        Me.fraImages.Name = "fraImages"
        Me.fraImages.Size = New System.Drawing.Size(216, 88)
        Me.fraImages.TabIndex = 6
        Me.fraImages.TabStop = False
        Me.fraImages.Text = " Input Images: "
        '
        'chkRecurseSubdirectories
        '
        Me.chkRecurseSubdirectories.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecurseSubdirectories.Location = New System.Drawing.Point(16, 56)
        Me.chkRecurseSubdirectories.Name = "chkRecurseSubdirectories"
        Me.chkRecurseSubdirectories.Size = New System.Drawing.Size(184, 16)
        Me.chkRecurseSubdirectories.TabIndex = 1
        Me.chkRecurseSubdirectories.Text = "Recurse Subfolders"
        '
        'cmdAddFolder
        '
        Me.cmdAddFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddFolder.Location = New System.Drawing.Point(16, 24)
        Me.cmdAddFolder.Name = "cmdAddFolder"
        Me.cmdAddFolder.Size = New System.Drawing.Size(184, 24)
        Me.cmdAddFolder.TabIndex = 0
        Me.cmdAddFolder.Text = "Add Folder"
        '
        'fraOutput
        '
        Me.fraOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraOutput.Controls.Add(Me.cmdSelectOutputFolder)
        Me.fraOutput.Controls.Add(Me.txtOutputFolder)
        Me.fraOutput.Controls.Add(Me.txtAlbumTitle)
        Me.fraOutput.Controls.Add(Me.cmdCreateAlbum)
        Me.fraOutput.Controls.Add(Me.lblAlbumTitle)
        Me.fraOutput.Controls.Add(Me.lblOutputFolder)
        Me.fraOutput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraOutput.Location = New System.Drawing.Point(248, 208)
        Me.fraOutput.Name = "fraOutput"
        Me.fraOutput.Size = New System.Drawing.Size(216, 160)
        Me.fraOutput.TabIndex = 6
        Me.fraOutput.TabStop = False
        Me.fraOutput.Text = " Album: "
        '
        'cmdSelectOutputFolder
        '
        Me.cmdSelectOutputFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectOutputFolder.Location = New System.Drawing.Point(176, 40)
        Me.cmdSelectOutputFolder.Name = "cmdSelectOutputFolder"
        Me.cmdSelectOutputFolder.Size = New System.Drawing.Size(24, 20)
        Me.cmdSelectOutputFolder.TabIndex = 4
        Me.cmdSelectOutputFolder.Text = "..."
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.AllowDrop = True
        Me.txtOutputFolder.Location = New System.Drawing.Point(16, 40)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(152, 20)
        Me.txtOutputFolder.TabIndex = 3
        Me.txtOutputFolder.Text = ""
        '
        'txtAlbumTitle
        '
        Me.txtAlbumTitle.Location = New System.Drawing.Point(16, 88)
        Me.txtAlbumTitle.Name = "txtAlbumTitle"
        Me.txtAlbumTitle.Size = New System.Drawing.Size(184, 20)
        Me.txtAlbumTitle.TabIndex = 5
        Me.txtAlbumTitle.Text = ""
        '
        'cmdCreateAlbum
        '
        Me.cmdCreateAlbum.Enabled = False
        Me.cmdCreateAlbum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCreateAlbum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreateAlbum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreateAlbum.Location = New System.Drawing.Point(16, 120)
        Me.cmdCreateAlbum.Name = "cmdCreateAlbum"
        Me.cmdCreateAlbum.Size = New System.Drawing.Size(184, 24)
        Me.cmdCreateAlbum.TabIndex = 6
        Me.cmdCreateAlbum.Text = "Create Album"
        '
        'lblAlbumTitle
        '
        Me.lblAlbumTitle.Location = New System.Drawing.Point(16, 72)
        Me.lblAlbumTitle.Name = "lblAlbumTitle"
        Me.lblAlbumTitle.Size = New System.Drawing.Size(184, 16)
        Me.lblAlbumTitle.TabIndex = 18
        Me.lblAlbumTitle.Text = "Title:"
        '
        'lblOutputFolder
        '
        Me.lblOutputFolder.Location = New System.Drawing.Point(16, 24)
        Me.lblOutputFolder.Name = "lblOutputFolder"
        Me.lblOutputFolder.Size = New System.Drawing.Size(184, 16)
        Me.lblOutputFolder.TabIndex = 22
        Me.lblOutputFolder.Text = "Output Folder:"
        '
        'fraSettings
        '
        Me.fraSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraSettings.Controls.Add(Me.picQualityWarning)
        Me.fraSettings.Controls.Add(Me.lblImageQualityValue)
        Me.fraSettings.Controls.Add(Me.sldImageQuality)
        Me.fraSettings.Controls.Add(Me.txtThumbSizeX)
        Me.fraSettings.Controls.Add(Me.chkImageAdaptive)
        Me.fraSettings.Controls.Add(Me.txtImageSizeY)
        Me.fraSettings.Controls.Add(Me.txtImageSizeX)
        Me.fraSettings.Controls.Add(Me.lblImageMaxSize)
        Me.fraSettings.Controls.Add(Me.lblImageX)
        Me.fraSettings.Controls.Add(Me.lblImagePixels)
        Me.fraSettings.Controls.Add(Me.lblThumbMaxSize)
        Me.fraSettings.Controls.Add(Me.lblImageQuality)
        Me.fraSettings.Controls.Add(Me.lblThumbPixels)
        Me.fraSettings.Controls.Add(Me.lblThumbX)
        Me.fraSettings.Controls.Add(Me.txtThumbSizeY)
        Me.fraSettings.Controls.Add(Me.chkThumbAspectRatio)
        Me.fraSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraSettings.Location = New System.Drawing.Point(16, 384)
        Me.fraSettings.Name = "fraSettings"
        Me.fraSettings.Size = New System.Drawing.Size(448, 104)
        Me.fraSettings.TabIndex = 6
        Me.fraSettings.TabStop = False
        Me.fraSettings.Text = " Settings: "
        '
        'picQualityWarning
        '
        Me.picQualityWarning.Image = CType(resources.GetObject("picQualityWarning.Image"), System.Drawing.Image)
        Me.picQualityWarning.Location = New System.Drawing.Point(194, 70)
        Me.picQualityWarning.Name = "picQualityWarning"
        Me.picQualityWarning.Size = New System.Drawing.Size(16, 16)
        Me.picQualityWarning.TabIndex = 26
        Me.picQualityWarning.TabStop = False
        Me.picQualityWarning.Visible = False
        '
        'lblImageQualityValue
        '
        Me.lblImageQualityValue.BackColor = System.Drawing.Color.Transparent
        Me.lblImageQualityValue.Location = New System.Drawing.Point(152, 72)
        Me.lblImageQualityValue.Name = "lblImageQualityValue"
        Me.lblImageQualityValue.Size = New System.Drawing.Size(136, 16)
        Me.lblImageQualityValue.TabIndex = 25
        Me.lblImageQualityValue.Text = "100"
        Me.lblImageQualityValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sldImageQuality
        '
        Me.sldImageQuality.Location = New System.Drawing.Point(152, 40)
        Me.sldImageQuality.Maximum = 100
        Me.sldImageQuality.Name = "sldImageQuality"
        Me.sldImageQuality.Size = New System.Drawing.Size(136, 45)
        Me.sldImageQuality.TabIndex = 10
        Me.sldImageQuality.TickFrequency = 5
        Me.sldImageQuality.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.sldImageQuality.Value = 85
        '
        'txtThumbSizeX
        '
        Me.txtThumbSizeX.Location = New System.Drawing.Point(296, 40)
        Me.txtThumbSizeX.Name = "txtThumbSizeX"
        Me.txtThumbSizeX.Size = New System.Drawing.Size(40, 20)
        Me.txtThumbSizeX.TabIndex = 11
        Me.txtThumbSizeX.Text = "128"
        '
        'chkImageAdaptive
        '
        Me.chkImageAdaptive.Checked = True
        Me.chkImageAdaptive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImageAdaptive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkImageAdaptive.Location = New System.Drawing.Point(16, 72)
        Me.chkImageAdaptive.Name = "chkImageAdaptive"
        Me.chkImageAdaptive.Size = New System.Drawing.Size(144, 16)
        Me.chkImageAdaptive.TabIndex = 9
        Me.chkImageAdaptive.Text = "Adaptive"
        '
        'txtImageSizeY
        '
        Me.txtImageSizeY.Location = New System.Drawing.Point(72, 40)
        Me.txtImageSizeY.Name = "txtImageSizeY"
        Me.txtImageSizeY.Size = New System.Drawing.Size(40, 20)
        Me.txtImageSizeY.TabIndex = 8
        Me.txtImageSizeY.Text = "600"
        '
        'txtImageSizeX
        '
        Me.txtImageSizeX.Location = New System.Drawing.Point(16, 40)
        Me.txtImageSizeX.Name = "txtImageSizeX"
        Me.txtImageSizeX.Size = New System.Drawing.Size(40, 20)
        Me.txtImageSizeX.TabIndex = 7
        Me.txtImageSizeX.Text = "800"
        '
        'lblImageMaxSize
        '
        Me.lblImageMaxSize.Location = New System.Drawing.Point(16, 24)
        Me.lblImageMaxSize.Name = "lblImageMaxSize"
        Me.lblImageMaxSize.Size = New System.Drawing.Size(144, 16)
        Me.lblImageMaxSize.TabIndex = 17
        Me.lblImageMaxSize.Text = "Maximum Image Size:"
        '
        'lblImageX
        '
        Me.lblImageX.Location = New System.Drawing.Point(56, 40)
        Me.lblImageX.Name = "lblImageX"
        Me.lblImageX.Size = New System.Drawing.Size(16, 20)
        Me.lblImageX.TabIndex = 16
        Me.lblImageX.Text = "x"
        Me.lblImageX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblImagePixels
        '
        Me.lblImagePixels.Location = New System.Drawing.Point(112, 40)
        Me.lblImagePixels.Name = "lblImagePixels"
        Me.lblImagePixels.Size = New System.Drawing.Size(48, 20)
        Me.lblImagePixels.TabIndex = 19
        Me.lblImagePixels.Text = " pixels"
        Me.lblImagePixels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblThumbMaxSize
        '
        Me.lblThumbMaxSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblThumbMaxSize.Location = New System.Drawing.Point(296, 24)
        Me.lblThumbMaxSize.Name = "lblThumbMaxSize"
        Me.lblThumbMaxSize.Size = New System.Drawing.Size(144, 16)
        Me.lblThumbMaxSize.TabIndex = 17
        Me.lblThumbMaxSize.Text = "Maximum Thumnail Size:"
        '
        'lblImageQuality
        '
        Me.lblImageQuality.Location = New System.Drawing.Point(160, 24)
        Me.lblImageQuality.Name = "lblImageQuality"
        Me.lblImageQuality.Size = New System.Drawing.Size(128, 16)
        Me.lblImageQuality.TabIndex = 17
        Me.lblImageQuality.Text = "Image Quality:"
        '
        'lblThumbPixels
        '
        Me.lblThumbPixels.Location = New System.Drawing.Point(392, 40)
        Me.lblThumbPixels.Name = "lblThumbPixels"
        Me.lblThumbPixels.Size = New System.Drawing.Size(48, 20)
        Me.lblThumbPixels.TabIndex = 19
        Me.lblThumbPixels.Text = " pixels"
        Me.lblThumbPixels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblThumbX
        '
        Me.lblThumbX.Location = New System.Drawing.Point(336, 40)
        Me.lblThumbX.Name = "lblThumbX"
        Me.lblThumbX.Size = New System.Drawing.Size(16, 20)
        Me.lblThumbX.TabIndex = 16
        Me.lblThumbX.Text = "x"
        Me.lblThumbX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtThumbSizeY
        '
        Me.txtThumbSizeY.Location = New System.Drawing.Point(352, 40)
        Me.txtThumbSizeY.Name = "txtThumbSizeY"
        Me.txtThumbSizeY.Size = New System.Drawing.Size(40, 20)
        Me.txtThumbSizeY.TabIndex = 12
        Me.txtThumbSizeY.Text = "96"
        '
        'chkThumbAspectRatio
        '
        Me.chkThumbAspectRatio.Checked = True
        Me.chkThumbAspectRatio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkThumbAspectRatio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkThumbAspectRatio.Location = New System.Drawing.Point(296, 72)
        Me.chkThumbAspectRatio.Name = "chkThumbAspectRatio"
        Me.chkThumbAspectRatio.Size = New System.Drawing.Size(144, 16)
        Me.chkThumbAspectRatio.TabIndex = 13
        Me.chkThumbAspectRatio.Text = "Maintain Aspect Ratio"
        '
        'imgPreview
        '
        Me.imgPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPreview.BackColor = System.Drawing.SystemColors.Control
        Me.imgPreview.Image = CType(resources.GetObject("imgPreview.Image"), System.Drawing.Image)
        Me.imgPreview.Location = New System.Drawing.Point(248, 16)
        Me.imgPreview.Name = "imgPreview"
        Me.imgPreview.Size = New System.Drawing.Size(216, 176)
        Me.imgPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPreview.TabIndex = 8
        Me.imgPreview.TabStop = False
        '
        'mnuContext
        '
        Me.mnuContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContextRemove, Me.mnuContextRemoveAll, Me.mnuContextRemoveCustom, Me.mnuContextLineSeperator1, Me.mnuContextOpen, Me.mnuContextLineSeperator2, Me.mnuContextCancel})
        '
        'mnuContextRemove
        '
        Me.mnuContextRemove.Index = 0
        Me.mnuContextRemove.Text = "Remove" & Microsoft.VisualBasic.ChrW(9) & "Del"
        '
        'mnuContextRemoveAll
        '
        Me.mnuContextRemoveAll.Index = 1
        Me.mnuContextRemoveAll.Text = "Remove All" & Microsoft.VisualBasic.ChrW(9) & "Shift+Del"
        '
        'mnuContextRemoveCustom
        '
        Me.mnuContextRemoveCustom.Index = 2
        Me.mnuContextRemoveCustom.Text = "Remove by Name..." & Microsoft.VisualBasic.ChrW(9) & "Alt+Del"
        '
        'mnuContextLineSeperator1
        '
        Me.mnuContextLineSeperator1.Index = 3
        Me.mnuContextLineSeperator1.Text = "-"
        '
        'mnuContextOpen
        '
        Me.mnuContextOpen.Index = 4
        Me.mnuContextOpen.Text = "Open in Default Editor" & Microsoft.VisualBasic.ChrW(9) & "Alt+Enter"
        '
        'mnuContextLineSeperator2
        '
        Me.mnuContextLineSeperator2.Index = 5
        Me.mnuContextLineSeperator2.Text = "-"
        '
        'mnuContextCancel
        '
        Me.mnuContextCancel.DefaultItem = True
        Me.mnuContextCancel.Index = 6
        Me.mnuContextCancel.Text = "Cancel"
        '
        'staMessage
        '
        Me.staMessage.Location = New System.Drawing.Point(0, 506)
        Me.staMessage.Name = "staMessage"
        Me.staMessage.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.panOperation, Me.panProgress, Me.panDescription})
        Me.staMessage.ShowPanels = True
        Me.staMessage.Size = New System.Drawing.Size(480, 20)
        Me.staMessage.TabIndex = 9
        '
        'panOperation
        '
        Me.panOperation.MinWidth = 130
        Me.panOperation.Text = "Displaying Image..."
        Me.panOperation.Width = 130
        '
        'panProgress
        '
        Me.panProgress.MinWidth = 90
        Me.panProgress.Text = "1 of 100"
        Me.panProgress.Width = 90
        '
        'panDescription
        '
        Me.panDescription.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.panDescription.MinWidth = 5
        Me.panDescription.Width = 244
        '
        'frmMain
        '
        Me.AcceptButton = Me.cmdCreateAlbum
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 526)
        Me.Controls.Add(Me.staMessage)
        Me.Controls.Add(Me.imgPreview)
        Me.Controls.Add(Me.fraImages)
        Me.Controls.Add(Me.treFiles)
        Me.Controls.Add(Me.fraOutput)
        Me.Controls.Add(Me.fraSettings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "BraraVex"
        Me.fraImages.ResumeLayout(False)
        Me.fraOutput.ResumeLayout(False)
        Me.fraSettings.ResumeLayout(False)
        CType(Me.sldImageQuality, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
