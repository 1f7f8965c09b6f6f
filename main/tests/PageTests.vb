Imports System.IO

Public Class LoginTests
    Private Shared ReadOnly Refused As String = "您的信息输入似乎有误，如果是购买12小时内，请选择上海服务器登陆。其他原因请联系管理员"

    ''' <summary>
    ''' Fills the three login fields of the page that Ldengl hosts with fixed values.
    ''' </summary>
    Private Shared Function Filled(ByVal m As main) As Form
        Dim p As Form = Page(m, "Ldengl")
        Find(p, "jiqima").Text = "m1"
        Find(p, "xuliehao").Text = "s1"
        Find(p, "mail").Text = "a@b.c"
        Return p
    End Function

    Private Shared Function UserFiles() As String
        ' Joins the three user files with "|" so that one string comparison shows whether any of
        ' them changed.
        Return String.Join("|", {"yonghu.txt", "xulh.txt", "mail.txt"}.Select(Function(n) File.ReadAllText(Figures & n)))
    End Function

    <Fact>
    Public Sub OpeningFillsTheFieldsFromTheUserFiles()
        ' The user files are set to known values and restored afterwards; opening the page must
        ' copy them into the fields in this order.
        WithFigures(Sub()
                        Dim p As Form = Page(Opened(), "Ldengl")
                        Assert.Equal({"m1", "s1", "a@b.c"}, {"jiqima", "xuliehao", "mail"}.Select(Function(n) Find(p, n).Text))
                    End Sub, "yonghu.txt", "m1", "xulh.txt", "s1", "mail.txt", "a@b.c")
    End Sub

    <Fact>
    Public Sub LoginIsRefusedAndChangesNoUserFile()
        Dim before As String = UserFiles()
        Dim p As Form = Filled(Opened())
        Assert.Equal({Refused}, Dialogs(Sub() Click(p, "Label1")))
        Assert.Equal(before, UserFiles())
    End Sub

    <Fact>
    Public Sub LoginWithTheServerUnreachableAsksToCheckTheNetwork()
        Dim before As String = UserFiles()
        WithFigures(Sub()
                        Dim p As denglu = Filled(Opened())
                        ' An unreachable address must make dengluyan return 2, and the click must
                        ' then ask the user to check the network.
                        Assert.Equal(2, p.dengluyan("http://127.0.0.1:9/bp5/yanzhengsd.php?xinxi=m1a@b.c"))
                        Assert.Equal({"请检查网络状态，如确实已经联网，请换服务器再试试"}, Dialogs(Sub() Click(p, "Label1")))
                    End Sub, "fuwuqi.txt", "http://127.0.0.1:9")
        ' This runs after WithFigures has restored fuwuqi.txt, and a failed login must not have
        ' written any user file.
        Assert.Equal(before, UserFiles())
    End Sub

    <Fact>
    Public Sub AnEmptyFieldAsksForAllOfThem()
        Dim p As Form = Filled(Opened())
        Find(p, "mail").Text = ""
        ' One empty field is enough to get the message asking for every field.
        Assert.Equal({"请填全项目"}, Dialogs(Sub() Click(p, "Label1")))
    End Sub

    <Fact>
    Public Sub CancelClosesThePage()
        Dim p As Form = Page(Opened(), "Ldengl")
        Click(p, "Label2")
        ' Cancel must dispose the hosted page, not just hide it.
        Assert.True(p.IsDisposed)
    End Sub
End Class

Public Class ExerciseTileTests
    <Fact>
    Public Sub FirstTileOpensItsModuleOrTellsItIsMissing()
        Dim p As Form = Page(Opened(), "Lxiangm")
        ' Without yinqied.dll, this Label2 only reports the missing module, whereas the level
        ' page's Label2 opens the downloader.
        Assert.Equal({"未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目"}, Dialogs(Sub() Click(p, "Label2")))
        File.Copy(Folder & "handbook.exe", Folder & "yinqied.dll", True)
        Try
            Assert.Equal({"yinqied.yinqied"}, Dialogs(Sub() Click(p, "Label2")))
        Finally
            File.Delete(Folder & "yinqied.dll")
        End Try
    End Sub

    <Fact>
    Public Sub LevelCheckedTilesOpenTheStartModule()
        Dim p As Form = Page(Opened(), "Lxiangm")
        ' Label1 to Label10, except Label2, all go through the level check, which refuses here,
        ' and each must open qidong.
        For i As Integer = 1 To 10
            If i <> 2 Then Assert.Equal({"qidong.qidong"}, Dialogs(Sub() Click(p, "Label" & i)))
        Next
    End Sub
End Class
