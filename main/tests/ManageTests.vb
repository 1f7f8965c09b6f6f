Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>图片管理 and 文档管理, with files picked from a folder of the user's own ("/" paths).</summary>
Public Class ManageTests
    ''' <summary>
    ''' Files are imported from this temporary folder, whose path is separate from the program's
    ''' pict and figures folders.
    ''' </summary>
    Private Shared ReadOnly Own As String = Directory.CreateDirectory(Path.GetTempPath() & "speedread-own").FullName & "/"

    ''' <summary>Clicks the page's import button, the open dialog answered with file picked.</summary>
    Private Shared Function Import(ByVal p As Form, ByVal dialog As String, ByVal file As String) As List(Of String)
        ' The page's dialog is read from its private field "_" plus the dialog name and given the
        ' file name in advance; the first recorded window is dropped with Skip(1).
        Dim d As FileDialog = p.GetType().GetField("_" & dialog, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(p)
        d.FileName = file
        Return Dialogs(Sub() Click(p, "Label1")).Skip(1).ToList()
    End Function

    Private Shared Function Items(ByVal p As Form) As String()
        Return CType(Find(p, "ListBox1"), ListBox).Items.Cast(Of String).ToArray()
    End Function

    <Fact>
    Public Sub PictureImportedListsPreviewsAndDeletes()
        Dim p As Form = Page(Opened(), "Lgengx")
        Dim list As ListBox = Find(p, "ListBox1")
        Dim preview As PictureBox = Find(p, "PictureBox1")
        File.Copy(Folder & "image/yqo.png", Own & "p1.png", True)
        File.Copy(Folder & "image/yqo.png", Folder & "pict/p3.png", True)
        File.Delete(Folder & "pict/p1.png")
        ' p1.png is imported twice, and the second import must also succeed even though the file
        ' already exists in pict.
        Assert.Equal({"导入图片成功"}, Import(p, "OpenFileDialog2", Own & "p1.png"))
        Assert.Equal({"导入图片成功"}, Import(p, "OpenFileDialog2", Own & "p1.png"))
        Assert.True(File.Exists(Folder & "pict/p1.png"))
        Dim at As Integer = Array.IndexOf(Items(p), "p1.png")
        ' Each file name in the list is followed by a blank " " entry.
        Assert.Equal(" ", Items(p)(at + 1))
        list.SelectedIndex = at
        Dim shown As Image = preview.BackgroundImage
        Assert.NotNull(shown)
        ' Selecting the blank entry must leave the preview as it is; selecting the file again must
        ' dispose the old image, which the ArgumentException from Width confirms.
        list.SelectedIndex = at + 1
        Assert.Same(shown, preview.BackgroundImage)
        list.SelectedIndex = at
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
        Assert.Equal({"确认要删除图片？"}, Dialogs(Sub() Click(p, "Label2")))
        Assert.False(File.Exists(Folder & "pict/p1.png"))
        list.SelectedIndex = Array.IndexOf(Items(p), "p3.png") + 1
        ' After the blank entry following p3.png is selected, drawing the preview must not throw,
        ' so the image it shows must still be usable.
        preview.DrawToBitmap(New Bitmap(8, 8), New Rectangle(0, 0, 8, 8))
        File.Delete(Folder & "pict/p3.png")
    End Sub

    <Fact>
    Public Sub PictureRefreshListsTheFolderAndDeleteNeedsASelection()
        Dim p As Form = Page(Opened(), "Lgengx")
        File.Copy(Folder & "image/yqo.png", Folder & "pict/p2.png", True)
        ' Label3 reloads the list from pict, so a file copied straight into that folder appears.
        Click(p, "Label3")
        Assert.Contains("p2.png", Items(p))
        Assert.Equal({"请先选择图片"}, Dialogs(Sub() Click(p, "Label2")))
        File.Delete(Folder & "pict/p2.png")
    End Sub

    <Fact>
    Public Sub ArticleImportedIsWrappedListedAndDeleted()
        Dim p As Form = Page(Opened(), "Lzhis")
        Dim article As String = Application.StartupPath & "/figures/Articles/a1.txt"
        ' The text has three blank lines and a line of 100 characters. After import, no empty
        ' lines may remain, no line may exceed 48 characters, and the joined lines must equal the
        ' text with its line breaks removed.
        Dim text As String = "第一行" & vbCrLf & vbCrLf & vbCrLf & New String("a"c, 100) & vbCrLf & "end"
        File.WriteAllText(Own & "a1.txt", text, Encoding.GetEncoding("GB2312"))
        ' Import itself shows no message; the completion message is awaited separately, until no
        ' daowen form is open.
        Assert.Empty(Import(p, "OpenFileDialog1", Own & "a1.txt"))
        Assert.Equal({"导入完成,请刷新文档列表"}, Dialogs(Sub() WaitFor(Function() Not Application.OpenForms.OfType(Of daowen).Any(), 10)))
        Dim written As String = File.ReadAllText(article, Encoding.GetEncoding("GB2312"))
        Dim lines As String() = written.Split({vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(text.Replace(vbCrLf, ""), String.Concat(lines))
        Assert.All(lines, Sub(l) Assert.InRange(l.Length, 1, 48))
        Assert.DoesNotContain(vbCrLf & vbCrLf, written)
        ' Label2 refreshes the list here; articles are listed by name without the .txt extension.
        Click(p, "Label2")
        Dim at As Integer = Array.IndexOf(Items(p), "a1")
        Assert.Equal(" ", Items(p)(at + 1))
        CType(Find(p, "ListBox1"), ListBox).SelectedIndex = at
        ' Deleting asks for confirmation and then reports success, and must remove both the file
        ' and the list entry.
        Assert.Equal({"确认要删除这篇文章？", "删除成功"}, Dialogs(Sub() Click(p, "Label3")))
        Assert.False(File.Exists(article))
        Assert.DoesNotContain("a1", Items(p))
    End Sub

    <Fact>
    Public Sub ArticleDeleteNeedsASelection()
        Dim p As Form = Page(Opened(), "Lzhis")
        Assert.Equal({"请先选择一篇文章"}, Dialogs(Sub() Click(p, "Label3")))
    End Sub
End Class
