' Keeps a folder of pictures named "pict" under the startup directory. ListBox1 lists the file
' names and PictureBox1 previews the selected one. Label1 imports pictures by copying them into
' the folder, Label2 deletes the selected ones, and Label3 refreshes the list. Loading the form
' and each of those three actions rebuild the list from disk the same way, adding a blank row
' after every name. The preview keeps its file open, so delete releases the preview before
' removing files.
Imports System.IO
Public Class tpgl
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        ' The hover image is loaded only while none is set, so repeated MouseMove events don't
        ' reopen the file on every pixel of movement.
        If Label1.Image Is Nothing Then Label1.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/daorutp.png")

    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        ' The hover image is disposed, not just dropped, so its file and drawing resources are
        ' freed; the next hover loads it again.
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' Pressing nudges the label down one pixel and MouseUp moves it back, so the two handlers
        ' must stay paired or the label drifts.
        Label1.Top += 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top -= 1
    End Sub

    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        If Label2.Image Is Nothing Then Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/shanchutp.png")

    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing

    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/shuaxintp.png")

    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Label3.Image IsNot Nothing Then Label3.Image.Dispose()
        Label3.Image = Nothing
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top += 1
    End Sub

    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top -= 1
    End Sub
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' With nothing selected SelectedItem is Nothing, which Visual Basic compares equal to "",
        ' so the prompt is shown.
        If ListBox1.SelectedItem = "" Then
            MsgBox("请先选择图片")
            Exit Sub
        End If
        ' The second button, Cancel, is the default, so pressing Enter does not delete.
        If System.Windows.Forms.MessageBox.Show("确认要删除图片？", "确认", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' An image from Image.FromFile keeps its file locked until disposed, so the preview is
        ' released before File.Delete runs on it.
        If PictureBox1.BackgroundImage IsNot Nothing Then
            PictureBox1.BackgroundImage.Dispose()
            PictureBox1.BackgroundImage = Nothing
        End If
        PictureBox1.Visible = False
        Dim filename As String
        For Each filename In ListBox1.SelectedItems
            ' Blank separator rows are skipped, since their names trim to nothing.
            If Trim(filename) <> "" Then
                File.Delete(Application.StartupPath + "/pict/" + filename)
            End If

        Next
        ' The list is rebuilt from the folder so deleted names disappear.
        ListBox1.Items.Clear()


        Dim strPath As String
        Dim strFileName As String
        strPath = Application.StartupPath + "/pict/"
        For Each strFileName In Directory.GetFiles(strPath)

            ' Any path containing "Thumbs.db", the Windows thumbnail cache, is left out of the
            ' list.
            If Not strFileName.Contains("Thumbs.db") Then
                ' Directory.GetFiles returns paths that start with strPath, so removing it leaves
                ' the bare name, e.g. StartupPath + "/pict/a.jpg" becomes "a.jpg".
                ListBox1.Items.Add(strFileName.Replace(strPath, ""))
                ' The blank row after each name spaces the entries; delete and preview must cope
                ' with these rows being selected.
                ListBox1.Items.Add(" ")
            End If
        Next
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then


            Dim path As String
            ' Every path chosen in the dialog is copied.
            For Each path In OpenFileDialog2.FileNames
                If path <> "" Then
                    Dim file As New System.IO.FileInfo(path)
                    ' The part after the last "\" or "/" is the file name, e.g. "C:\x\a.jpg" gives
                    ' "a.jpg".
                    Dim filename() As String = path.Split("\"c, "/"c)
                    Dim lastname As String = filename(filename.Length - 1)
                    ' A picture of that name already in the folder is replaced.
                    file.CopyTo(Application.StartupPath + "/pict/" + lastname, True)

                End If
            Next
            MsgBox("导入图片成功")
        End If
       
        ' The list is rebuilt even when the dialog was cancelled.
        ListBox1.Items.Clear()
        Dim strPath As String
        Dim strFileName As String
        strPath = Application.StartupPath + "/pict/"
        For Each strFileName In Directory.GetFiles(strPath)
            If Not strFileName.Contains("Thumbs.db") Then
                ListBox1.Items.Add(strFileName.Replace(strPath, ""))
                ListBox1.Items.Add(" ")
            End If
        Next

    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Refresh only rereads the folder; the current preview is left as it is.
        ListBox1.Items.Clear()
        Dim strPath As String
        Dim strFileName As String
        strPath = Application.StartupPath + "/pict/"
        For Each strFileName In Directory.GetFiles(strPath)
            If Not strFileName.Contains("Thumbs.db") Then
                ListBox1.Items.Add(strFileName.Replace(strPath, ""))
                ListBox1.Items.Add(" ")
            End If
        Next

    End Sub

    Private Sub tpgl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list starts from what is on disk when the form opens.
        ListBox1.Items.Clear()
        Dim strPath As String
        Dim strFileName As String
        strPath = Application.StartupPath + "/pict/"
        For Each strFileName In Directory.GetFiles(strPath)

            If Not strFileName.Contains("Thumbs.db") Then
                ListBox1.Items.Add(strFileName.Replace(strPath, ""))
                ListBox1.Items.Add(" ")
            End If
        Next
    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' Any failure while loading is swallowed, e.g. selecting a blank row gives the path "pict/
        ' ", FromFile throws, and the earlier picture stays shown.
        Try

            If ListBox1.SelectedItem <> "" Then
                PictureBox1.Visible = True

                ' The old image is kept until the new one is assigned, so the box never holds a
                ' disposed image; if FromFile throws, the old one is not disposed.
                Dim shown As Image = PictureBox1.BackgroundImage
                PictureBox1.BackgroundImage = System.Drawing.Image.FromFile(Application.StartupPath + "/pict/" & ListBox1.SelectedItem)
                ' The picture shown before is released, so its file can be deleted.
                If shown IsNot Nothing Then shown.Dispose()

            End If
        Catch ex As Exception


        End Try

    End Sub



End Class
