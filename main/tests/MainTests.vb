Imports System.IO

Public Class MainTests
    <Fact>
    Public Sub LoadShowsVersionAndServer()
        Dim m As main = Opened()
        Assert.Equal("最新版本：5.0  您的版本：5.0", Find(m, "banben").Text)
        Assert.Equal("当前服务器：上海", Find(m, "fuwuqiw").Text)
    End Sub

    <Fact>
    Public Sub IntroEndsInTheMenu()
        ' zuob.txt is deleted so the test can see main write it again after the intro as an "x,y"
        ' pair of integers, either of which may be negative.
        File.Delete(Figures & "zuob.txt")
        Dim m As New main
        m.Show()
        ' The intro counts as over once lbeijing becomes visible; up to 12 seconds are allowed.
        Assert.True(WaitFor(Function() Find(m, "lbeijing").Visible, 12))
        Assert.Matches("^-?\d+,-?\d+$", File.ReadAllText(Figures & "zuob.txt"))
    End Sub

    <Fact>
    Public Sub EachMenuButtonHostsItsPageAlone()
        Dim m As main = Opened()
        ' Each button must leave exactly one page named aaa, of the listed type, in lbeijing; the
        ' Single call in Page fails if the previous page was not removed.
        For Each p In {("Lxiangm", GetType(xiangm)), ("Ldengl", GetType(denglu)), ("Lgengx", GetType(tpgl)), ("Lzhis", GetType(wdgl)), ("Llunt", GetType(suduqx))}
            Assert.IsType(p.Item2, Page(m, p.Item1))
        Next
    End Sub

    <Fact>
    Public Sub MyTrainingWithTheRefusingServerOpensTheStartModule()
        Dim m As main = Opened()
        ' While the licence check refuses, the training button must show only the qidong.qidong
        ' form.
        Assert.Equal({"qidong.qidong"}, Dialogs(Sub() Click(m, "Lbaob")))
    End Sub

    <Fact>
    Public Sub ServerSwitchToShanghai()
        Dim m As main = Opened()
        Dim box As ComboBox = Find(m, "hfwq")
        ' Clearing the selection first makes the later assignment of 上海 a real change, so the
        ' selection handler runs.
        box.SelectedIndex = -1
        WithFigures(Sub()
                        Assert.Equal({"更换为上海服务器"}, Dialogs(Sub() box.SelectedItem = "上海"))
                        ' A successful switch copies the content of url.txt into fuwuqi.txt, and a
                        ' new main must read the server name back when it loads.
                        Assert.Equal(File.ReadAllText(Figures & "url.txt"), File.ReadAllText(Figures & "fuwuqi.txt"))
                        Assert.Equal("当前服务器：上海", Find(m, "fuwuqiw").Text)
                        Dim again As New main
                        again.Show()
                        Assert.Equal("当前服务器：上海", Find(again, "fuwuqiw").Text)
                    End Sub, "fuwuqi.txt", "http://old", "fwqw.txt", "香港")
    End Sub

    <Fact>
    Public Sub ServerSwitchWithTheServerUnreachableChangesNothing()
        Dim m As main = Opened()
        Dim box As ComboBox = Find(m, "hfwq")
        box.SelectedIndex = -1
        WithFigures(Sub()
                        ' Port 9 on the loopback address serves as the unreachable server, so the
                        ' switch must fail and leave fuwuqi.txt and fwqw.txt unchanged.
                        Assert.Equal({"更换失败，因为服务器无法连接"}, Dialogs(Sub() box.SelectedItem = "上海"))
                        Assert.Equal("http://old", File.ReadAllText(Figures & "fuwuqi.txt"))
                        Assert.Equal("香港", File.ReadAllText(Figures & "fwqw.txt"))
                    End Sub, "url.txt", "http://127.0.0.1:9", "fuwuqi.txt", "http://old", "fwqw.txt", "香港")
    End Sub

    <Fact>
    Public Sub HandbookStarts()
        Dim m As main = Opened()
        Click(m, "Lshouc")
        ' The process is found by reading /proc/<id>/cmdline, which exists only on Linux; it is
        ' killed afterwards so it does not outlive the test.
        Dim handbook As Func(Of Process) = Function() Process.GetProcesses().FirstOrDefault(
            Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("handbook.exe"))
        Assert.True(WaitFor(Function() handbook() IsNot Nothing, 10))
        handbook().Kill()
    End Sub

    <Fact>
    Public Sub MinimizeButtonMinimizes()
        Dim m As main = Opened()
        Click(m, "Lxiao")
        Assert.True(WaitFor(Function() m.WindowState = FormWindowState.Minimized, 5))
        ' All tests share one main window, so it is maximized again for the tests that follow.
        m.WindowState = FormWindowState.Maximized
    End Sub
End Class
