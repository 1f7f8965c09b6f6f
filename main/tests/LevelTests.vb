Imports System.IO

''' <summary>The level pages, created directly: the licence check in front of them always refuses here.</summary>
Public Class LevelTests
    Private Const Confirm As String = "您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消"

    ''' <summary>Each page with its module buttons, as Label=module.</summary>
    Private Shared ReadOnly Modules As (Type, String)() = {
        (GetType(diyij), "2yinqied"), (GetType(dierj), "2ciyld 4ciylsd"), (GetType(disanj), "2zbsy 3sfkz 4tpwz"),
        (GetType(disij), "2zbsy 3sfkz 4ljnl"), (GetType(diwuj), "2zbsy 3sfkz 4ssyd"), (GetType(diliuj), "2zbsy 3sfkz 4ssydd"),
        (GetType(diqij), "2sjyd 4ydjc"), (GetType(dibaj), "2zbsy 3sfkz 4tpwz"), (GetType(dijiuj), "2zbsy 3sfkz 4ljnl"),
        (GetType(dishij), "2zbsy 3sfkz 4ssyd"), (GetType(dishiyij), "2zbsy 3sfkz 4ssydd"), (GetType(dishierj), "2sjyd 4ydjc"),
        (GetType(dishisanj), "2hjsw 3xxjy 4xinx"), (GetType(dishisij), "2hjsw 3xxjy"), (GetType(dishiwuj), "2hjsw 3xxjy"),
        (GetType(dishiliuj), "2hjsw 3xxjy"), (GetType(dishiqij), "2hjsw 3xxjy")}

    Private Shared ReadOnly Upgradable As Type() = {GetType(diyij), GetType(dierj), GetType(disanj), GetType(disij), GetType(diwuj),
        GetType(diliuj), GetType(dibaj), GetType(dijiuj), GetType(dishij), GetType(dishiyij), GetType(dishisanj), GetType(dishisij),
        GetType(dishiwuj), GetType(dishiliuj)}

    <Fact>
    Public Sub EachModuleButtonOpensItsModuleWhenPresentElseAsksForIt()
        For Each level In Modules
            Dim p As Form = Activator.CreateInstance(level.Item1)
            For Each button In level.Item2.Split(" "c)
                ' Each entry such as "2zbsy" is the label digit followed by the module name, here
                ' Label2 and zbsy.
                Dim name As String = button.Substring(1)
                ' The module DLL is absent at first, so the click must open only the downloader
                ' form.
                Assert.Equal({"xiazaid.xiazaid"}, Dialogs(Sub() Click(p, "Label" & button(0))))
                ' The page name is put on both sides so a failure shows which level wrote the
                ' wrong file name into xiaz.txt.
                Assert.Equal(level.Item1.Name & " " & name & ".dll", level.Item1.Name & " " & File.ReadAllText(Figures & "xiaz.txt"))
                ' handbook.exe is copied under the DLL's name, and the same click must then open
                ' the type named module.module.
                File.Copy(Folder & "handbook.exe", Folder & name & ".dll", True)
                Try
                    Assert.Equal({name & "." & name}, Dialogs(Sub() Click(p, "Label" & button(0))))
                Finally
                    ' Deleting in Finally keeps the DLL absent for the next page's first click,
                    ' even when the assertion fails.
                    File.Delete(Folder & name & ".dll")
                End Try
            Next
        Next
    End Sub

    <Fact>
    Public Sub UpgradeIsRefusedWhenConfirmedAndAsksNothingWhenCancelled()
        For Each t In Upgradable
            Dim p As Form = Activator.CreateInstance(t)
            ' Answering Cancel must stop after the confirmation box; the second click is answered
            ' OK and must show the confirmation and then the failure message, because the checks
            ' refuse here.
            Assert.Equal({Confirm}, Dialogs(Sub() Click(p, "Label1"), DialogResult.Cancel))
            Assert.Equal({t.Name, Confirm, "至少有一个服务器没有升级成功，请联系辅导员同步！"}, {t.Name}.Concat(Dialogs(Sub() Click(p, "Label1"))))
            ' After a refused upgrade, no level page named aaa may be hosted.
            Assert.DoesNotContain(p.Controls.Cast(Of Control), Function(c) c.Name = "aaa")
        Next
    End Sub

    <Fact>
    Public Sub LastLevelHasNoHigherLevel()
        ' The last level's Label1 shows only this message, with no confirmation box.
        Assert.Equal({"已经没有更高的级别了！"}, Dialogs(Sub() Click(New dishiqij, "Label1")))
    End Sub
End Class
