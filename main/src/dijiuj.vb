' A form for one training stage. Labels 1 to 4 act as image buttons: hovering shows a picture, and
' pressing nudges the label down a pixel. Clicking Label2, Label3 or Label4 opens a form from a
' plugin DLL in the startup folder. If that DLL is absent, its file name is written to
' figures\xiaz.txt and the form from xiazaid.dll is shown instead. Label1 asks for confirmation,
' then requires two `yan.yans` checks to both return "true" before it embeds a `dishij` form over
' this one. On load, the stage caption is set from `yan.yan1` plus one.
Imports System.IO.StreamWriter
Imports System.IO.StreamReader
Imports System.IO
Imports System.Text
Public Class dijiuj
    ''' <summary>
    ''' Shared by Label1_Click and dijiuj_Load; both depend on its answers.
    ''' </summary>
    Dim yan As New yanzh
    ''' <summary>
    ''' Stage number set in dijiuj_Load; only 9, 14, 19, 24, 29, 34 and 39 change the captions.
    ''' </summary>
    Dim jib As Integer
    Private Sub Label2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only when none is shown, so repeated MouseMove events do not reload
        ' the file each time the pointer moves.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing before clearing releases the image and the file that Image.FromFile keeps
        ' open; the next MouseMove loads it again.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Gives a pressed look; MouseUp subtracts the same pixel, so the two handlers must stay
        ' paired or the label drifts.
        Label2.Top = Label2.Top + 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top = Label2.Top - 1
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Label1.Image Is Nothing Then Label1.Image = Image.FromFile(Application.StartupPath & "/image/shengji.png")
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top = Label1.Top + 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top = Label1.Top - 1
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' The plugin is looked up by file name next to the executable; the type below must be
        ' named namespace.class inside it.
        If File.Exists(Application.StartupPath & "\zbsy.dll") Then
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            ' Passing False makes GetType return Nothing instead of throwing when the type name is
            ' not found.
            Dim t As Type = asm.GetType("zbsy.zbsy", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            ' ShowDialog blocks until the plugin form closes, and a form shown modally is not
            ' disposed on close, hence the explicit Dispose.
            fm.ShowDialog()
            fm.Dispose()
        Else
            ' The file is overwritten with just "zbsy.dll" before the xiazaid form is created, so
            ' it already holds that name when that form runs.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll")
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 (Cancel) is the default, so pressing Enter does not start an irreversible
        ' upgrade; closing the box also returns Cancel.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' `And` evaluates both sides, so both checks always run even when the first does not
        ' return "true"; the comparison with "true" is exact and case-sensitive.
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://fuwuqi.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim dsd As Control
            For Each dsd In Controls
                ' Any earlier embedded form named "aaa" is disposed so the new one is not stacked
                ' on top of it.
                If dsd.Name = "aaa" Then
                    dsd.Dispose()
                End If
            Next
            Dim frmMain As New dishij()
            ' A Form must have TopLevel set to False before it can be added to Controls; the name
            ' "aaa" lets a later upgrade find and remove it.
            frmMain.TopLevel = False
            frmMain.Name = "aaa"
            frmMain.Left = 0
            frmMain.Top = 0
            Me.Controls.Add(frmMain)
            frmMain.Show()
            frmMain.BringToFront()
            Exit Sub
        End If
        ' Reached when either check returns anything other than "true".
        MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
    End Sub
    Function huoqu() As String
        Dim path As String = Application.StartupPath & "/figures/url.txt"
        Dim sr As New StreamReader(path, System.Text.Encoding.Default)
        Dim st As String = sr.ReadToEnd()
        sr.Close()
        Return st
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' False overwrites rather than appends, and the text is written as GB2312 regardless of
        ' the system code page.
        Dim sw As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = Image.FromFile(Application.StartupPath & "/image/xxs2.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Label3.Image IsNot Nothing Then Label3.Image.Dispose()
        Label3.Image = Nothing
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top = Label3.Top + 1
    End Sub

    Private Sub Label3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top = Label3.Top - 1
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Same pattern as Label2_Click, with sfkz.dll and the type sfkz.sfkz.
        If File.Exists(Application.StartupPath & "\sfkz.dll") Then
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim t As Type = asm.GetType("sfkz.sfkz", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "sfkz.dll")
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = Image.FromFile(Application.StartupPath & "/image/hjo.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Label4.Image IsNot Nothing Then Label4.Image.Dispose()
        Label4.Image = Nothing
    End Sub

    Private Sub Label4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top = Label4.Top + 1
    End Sub

    Private Sub Label4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top = Label4.Top - 1
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Same pattern again, with ljnl.dll and the type ljnl.ljnl.
        If File.Exists(Application.StartupPath & "\ljnl.dll") Then
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ljnl.dll")
            Dim t As Type = asm.GetType("ljnl.ljnl", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ljnl.dll")
            Dim asm As System.Reflection.Assembly
            asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub dijiuj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The string returned by yan1 is converted to a number, truncated by Int, and increased by
        ' one; for example "8" gives 9, which selects the ninth-stage captions below.
        jib = Int(yan.yan1("yanzhengxinxsdg")) + 1
        ' The stages step by five, from 9 to 39; any other value leaves the designer's caption
        ' text in place.
        If jib = 9 Then
            Ljibie.Text = "第九阶段"
            Lzishu.Text = "（一行三个视点）"
        End If
        If jib = 14 Then
            Ljibie.Text = "第十四阶段"
            Lzishu.Text = "（一行两个视点）"
        End If
        If jib = 19 Then
            Ljibie.Text = "第十九阶段"
            Lzishu.Text = "（一目一行）"
        End If
        If jib = 24 Then
            Ljibie.Text = "第二十四阶段"
            Lzishu.Text = "（一目两行）"
        End If
        If jib = 29 Then
            Ljibie.Text = "第二十九阶段"
            Lzishu.Text = "（一目三行）"
        End If
        If jib = 34 Then
            Ljibie.Text = "第三十四阶段"
            Lzishu.Text = "（一目四行）"
        End If
        If jib = 39 Then
            Ljibie.Text = "第三十九阶段"
            Lzishu.Text = "（一目五行）"
        End If
    End Sub
End Class
