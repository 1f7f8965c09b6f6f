' Keeps a list box in step with the files in the application's figures/Articles folder and lets
' the user import into or delete from that folder. The list is filled on load and rebuilt the same
' way after a refresh or a delete. Each file gets its name without extension plus a blank spacer
' item. Importing creates an empty file of the chosen name in the folder, stores the chosen file's
' full path in figures/filen.txt, and opens a daowen form. Three labels act as image buttons.
Imports system.io
Imports System.Text
Imports system.math
Public Class wdgl
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        ' The hover image is loaded only when none is showing, so repeated MouseMove events do not
        ' reload the file each time.
        If Label1.Image Is Nothing Then Label1.Image = Image.FromFile(Application.StartupPath & "/image/daoruwd.png")
    End Sub


    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        ' The image is disposed on leave, releasing the file, so each new hover loads it from disk
        ' again.
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub


    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' Pressing nudges the label down one pixel for a pressed look; MouseUp moves it back by
        ' the same pixel.
        Label1.Top += 1
    End Sub


    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top -= 1
    End Sub

    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/shuaxinwd.png")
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
        If Label3.Image Is Nothing Then Label3.Image = Image.FromFile(Application.StartupPath & "/image/shanchuwd.png")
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


    '----------刷新--------------'
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Clearing first keeps the list from doubling on each refresh.
        ListBox1.Items.Clear()
        Dim fpath As String = Application.StartupPath & "/figures\Articles/"
        For Each c As String In Directory.GetFiles(fpath)
            ' Each file is listed by its name without the extension: "a.txt" becomes "a".
            ListBox1.Items.Add(Path.GetFileNameWithoutExtension(c))
            ' The blank spacer doubles the item count: three files give six items, with names at
            ' indexes 0, 2 and 4.
            ListBox1.Items.Add(" ")
        Next
    End Sub

    '----------导文章-------------'
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim m_fileName As String
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            m_fileName = OpenFileDialog1.FileName
        End If
        ' If the dialog is cancelled, m_fileName stays Nothing, which VB compares equal to "", so
        ' no import happens.
        If m_fileName <> "" Then
            Dim listput As String()
            ' Keep the last "\" or "/" segment with its extension: "C:\docs\a.txt" gives "a.txt".
            listput = m_fileName.Split("\"c, "/"c)
            Dim putname As String
            putname = listput(listput.Length - 1)
            '-------------创建新文件------------------'
            Dim AddPath As String = Application.StartupPath & "/figures\Articles/" & putname
            ' File.Create makes a zero-length file, replacing any file of the same name, and
            ' closing the stream releases the handle at once.
            Dim fs As FileStream = File.Create(AddPath)
            fs.Close()
            '-------------将新文章名字存入筐中---------'
            Dim m_oStream As StreamWriter
            ' Passing False overwrites filen.txt, so it holds only the most recent imported path,
            ' written in GB2312.
            m_oStream = New StreamWriter(Application.StartupPath & "/figures/filen.txt", False, System.Text.Encoding.GetEncoding("GB2312"))
            m_oStream.Write(Trim(m_fileName))
            m_oStream.Close()
            '------------打开朗读窗体------------------'
            Dim daowen As New daowen
            ' Show opens the form without blocking, so this form stays usable while it is open.
            daowen.Show()
        End If
    End Sub

    '----------清空--------------'
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' With nothing selected, SelectedItem is Nothing, which VB treats as equal to "". Trim makes
        ' a blank spacer item count as no selection too.
        If Trim(ListBox1.SelectedItem) = "" Then
            MsgBox("请先选择一篇文章")
        Else
            ' Button2 (Cancel) is the default, so pressing Enter does not delete.
            If MessageBox.Show("确认要删除这篇文章？", "确认", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' ".txt" is appended to the shown name, so only a .txt file with the selected name is
            ' removed.
            File.Delete(Application.StartupPath & "/figures\Articles/" & ListBox1.SelectedItem & ".txt")
            MsgBox("删除成功")
            '---------------刷新-------------------'
            ListBox1.Items.Clear()
            Dim fpath As String = Application.StartupPath & "/figures\Articles/"
            For Each c As String In Directory.GetFiles(fpath)
                ListBox1.Items.Add(Path.GetFileNameWithoutExtension(c))
                ListBox1.Items.Add(" ")
            Next
        End If
    End Sub

    '-----------窗体载入-------------'

    Private Sub wdgl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list is empty when the form first loads, so it is filled without clearing.
        Dim fpath As String = Application.StartupPath & "/figures\Articles/"
        For Each c As String In Directory.GetFiles(fpath)
            ListBox1.Items.Add(Path.GetFileNameWithoutExtension(c))
            ListBox1.Items.Add(" ")
        Next
    End Sub


End Class
