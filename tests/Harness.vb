Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>
''' Reaches frmMain as the program joins it: the form is shown so that Load runs, handlers are
''' raised with the EventArgs their events bring, and a timer started before Show answers each
''' message box with Answer and records its title.
''' </summary>
Friend Module Harness
    Private ReadOnly Titles As New List(Of String)
    Private ReadOnly Answered As New List(Of Form)
    Public Answer As DialogResult = DialogResult.OK

    Public Function ShowForm() As frmMain
        Dim form As New frmMain()
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, AddressOf AnswerBoxes
        AddHandler form.Disposed, Sub() closer.Dispose()
        closer.Start()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Runs the action and returns the titles of the message boxes it opened.</summary>
    Public Function BoxesShownBy(ByVal action As Action) As String()
        Titles.Clear()
        action()
        Return Titles.ToArray()
    End Function

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms
            If Not TypeOf box Is frmMain AndAlso Not Answered.Contains(box) Then
                Answered.Add(box)
                Titles.Add(box.Text)
                box.DialogResult = Answer
                Exit For
            End If
        Next
    End Sub

    Public Sub Raise(ByVal form As frmMain, ByVal handler As String, ByVal e As EventArgs)
        GetType(frmMain).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {form, e})
    End Sub

    Public Function Drop(ByVal ParamArray paths() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    Public Function Listed(ByVal form As frmMain) As String()
        Dim paths As New List(Of String)
        For Each node As TreeNode In form.treFiles.Nodes
            paths.Add(node.FullPath)
        Next
        Return paths.ToArray()
    End Function

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BraraVex.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes a PNG whose colours vary, so that JPEG quality changes its size.</summary>
    Public Function MakeImage(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer) As String
        Using image As New Bitmap(width, height), graphics As Graphics = Graphics.FromImage(image)
            graphics.FillRectangle(New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(width, height), Color.Navy, Color.Orange), 0, 0, width, height)
            image.Save(fileName, ImageFormat.Png)
        End Using
        Return fileName
    End Function

    Public Function SizeOf(ByVal fileName As String) As Size
        Using image As New Bitmap(fileName)
            Return image.Size
        End Using
    End Function
End Module
