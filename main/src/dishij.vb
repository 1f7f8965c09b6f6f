Imports System.IO
''' <summary>
''' Stage screen. Three labels open exercise modules, and Label1 asks to move up a stage once two
''' servers confirm it.
''' </summary>
Public Class dishij
    ''' <summary>
    ''' Shared by dishij_Load, which reads the stored stage through yan1, and Label1_Click, which
    ''' asks two servers through yans and compares each reply with the string "true".
    ''' </summary>
    Dim yan As New yanzh
    ''' <summary>
    ''' Set once in dishij_Load to the stored value plus one and read only there to pick the stage
    ''' labels.
    ''' </summary>
    Dim jib As Integer
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded from disk on the first move and disposed in MouseLeave. A missing file
        ' throws.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    ''' <summary>
    ''' Disposing before clearing releases the image loaded in MouseMove, so each hover reloads it
    ''' from disk instead of keeping one copy alive.
    ''' </summary>
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        Me.Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Shifts the label down one pixel while pressed; MouseUp restores it.
        Label2.Top += 1
    End Sub

    ''' <summary>
    ''' A control that gets MouseDown captures the mouse, so MouseUp reaches this label even when
    ''' the button is released elsewhere, and the pair always returns it to its starting Top.
    ''' </summary>
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub

    ''' <summary>
    ''' Same hover pattern as Label2, using shengji.png, and MouseLeave disposes it the same way.
    ''' </summary>
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Me.Label1.Image Is Nothing Then Me.Label1.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/shengji.png")
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Me.Label1.Image IsNot Nothing Then Me.Label1.Image.Dispose()
        Me.Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top += 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top -= 1
    End Sub

    ''' <summary>
    ''' Opens the module form in zbsy.dll when the file sits next to the program; otherwise the
    ''' downloader form in xiazaid.dll is shown instead.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        If System.IO.File.Exists(Application.StartupPath & "\zbsy.dll") Then
            ' The type must be named zbsy.zbsy inside the assembly, and it is created through its
            ' public parameterless constructor.
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            ' With throwOnError False, a missing type gives Nothing, and CreateInstance then
            ' throws.
            Dim t As Type = asse.GetType("zbsy.zbsy", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            ' ShowDialog blocks this handler until the module's form closes, and a form shown
            ' modally is not disposed on close, so Dispose follows.
            f.ShowDialog()
            f.Dispose()
        Else
            ' The missing module's file name is written to xiaz.txt, replacing its contents,
            ' before the downloader opens.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll")
            ' Unlike the module, the downloader file is not checked first, so a missing
            ' xiazaid.dll throws from LoadFrom.
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asse.GetType("xiazaid.xiazaid", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' VB's And does not short-circuit, so the second server is queried even when the first reply
    ''' is not "true"; only two "true" replies perform the upgrade.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Cancel is the default button, and choosing it does nothing.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
        ElseIf yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim a As Control
            ' Removes any stage form added by an earlier upgrade, found by the name set below.
            For Each a In Me.Controls
                If a.Name = "aaa" Then
                    a.Dispose()
                End If
            Next
            ' The new stage form is placed at this form's top-left corner and tagged with the name
            ' the loop above looks for.
            Dim jibiedi As New dishiyij
            ' A Form must stop being top-level before it can be added to Controls; otherwise Add
            ' throws.
            jibiedi.TopLevel = False
            jibiedi.Name = "aaa"
            jibiedi.Left = 0
            jibiedi.Top = 0
            ' Show is needed after Add because an embedded form starts hidden.
            Me.Controls.Add(jibiedi)
            jibiedi.Show()
            ' A control added to Controls sits at the back of the z-order, so BringToFront makes
            ' it draw above the labels.
            jibiedi.BringToFront()
        Else
            ' Reached when either server's reply is anything other than "true", including an empty
            ' reply.
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    ''' <summary>
    ''' Returns the whole of url.txt, including any trailing newline, as the first server address. A
    ''' missing file throws.
    ''' </summary>
    Function huoqu() As String
        Dim url As String
        Dim p As String = Application.StartupPath & "/figures/url.txt"
        ' Encoding.Default is the system ANSI code page.
        Dim sr As StreamReader = New StreamReader(p, System.Text.Encoding.Default)
        url = sr.ReadToEnd()
        sr.Close()
        ' Assigning the function name sets the return value; the text is passed to yans unchanged,
        ' with no trimming.
        huoqu = url
    End Function

    ''' <summary>
    ''' Writes nr as the whole content of the file at path str, creating it if needed; a missing
    ''' figures folder makes the constructor throw.
    ''' </summary>
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' False overwrites the file instead of appending.
        Dim sw As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        ' Write adds no newline and GB2312 writes no preamble, so for example "sfkz.dll" becomes
        ' exactly 8 bytes, which read the same under any ANSI code page because the names are
        ' ASCII.
        sw.Write(nr)
        sw.Close()

    End Sub


    ''' <summary>
    ''' Same hover pattern as Label2, using xxs2.png.
    ''' </summary>
    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Me.Label3.Image Is Nothing Then Me.Label3.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxs2.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Me.Label3.Image IsNot Nothing Then Me.Label3.Image.Dispose()
        Me.Label3.Image = Nothing
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top += 1
    End Sub

    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top -= 1
    End Sub

    ''' <summary>
    ''' Same flow as Label2_Click, for sfkz.dll with type sfkz.sfkz; if the file is missing,
    ''' "sfkz.dll" is written to xiaz.txt and the downloader opens.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        If System.IO.File.Exists(Application.StartupPath & "\sfkz.dll") Then
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim t As Type = asse.GetType("sfkz.sfkz", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            f.ShowDialog()
            f.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "sfkz.dll")
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asse.GetType("xiazaid.xiazaid", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same hover pattern as Label2, using ynqo.png.
    ''' </summary>
    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Me.Label4.Image Is Nothing Then Me.Label4.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/ynqo.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Me.Label4.Image IsNot Nothing Then Me.Label4.Image.Dispose()
        Me.Label4.Image = Nothing
    End Sub

    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top += 1
    End Sub

    Private Sub Label4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top -= 1
    End Sub

    ''' <summary>
    ''' Same flow as Label2_Click, for ssyd.dll with type ssyd.ssyd; if the file is missing,
    ''' "ssyd.dll" is written to xiaz.txt and the downloader opens.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        If System.IO.File.Exists(Application.StartupPath & "\ssyd.dll") Then
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ssyd.dll")
            Dim t As Type = asse.GetType("ssyd.ssyd", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            f.ShowDialog()
            f.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ssyd.dll")
            Dim asse As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asse.GetType("xiazaid.xiazaid", False)
            Dim f As System.Windows.Forms.Form
            f = TryCast(Activator.CreateInstance(t), System.Windows.Forms.Form)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

   
    ''' <summary>
    ''' Int converts a numeric string to Double and rounds down, so a stored "9.7" also gives 10,
    ''' while a non-numeric string throws before any label changes.
    ''' </summary>
    Private Sub dishij_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stage shown is the stored value plus one; for example, a stored 9 gives jib 10 and
        ' the title "第十阶段". Only 10, 15, 20, 25, 30, 35 and 40 change the labels; any other value
        ' keeps the designer text.
        jib = Int(yan.yan1("yanzhengxinxsdg")) + 1
        ' The checks are independent Ifs, but jib holds one value, so at most one of them sets the
        ' labels.
        If jib = 10 Then
            Ljibie.Text = "第十阶段"
            Lzishu.Text = "（一行三个视点）"
        End If
        If jib = 15 Then
            Ljibie.Text = "第十五阶段"
            Lzishu.Text = "（一行两个视点）"
        End If
        If jib = 20 Then
            Ljibie.Text = "第二十阶段"
            Lzishu.Text = "（一目一行）"
        End If
        If jib = 25 Then
            Ljibie.Text = "第二十五阶段"
            Lzishu.Text = "（一目两行）"
        End If
        If jib = 30 Then
            Ljibie.Text = "第三十阶段"
            Lzishu.Text = "（一目三行）"
        End If
        If jib = 35 Then
            Ljibie.Text = "第三十五阶段"
            Lzishu.Text = "（一目四行）"
        End If
        If jib = 40 Then
            Ljibie.Text = "第四十阶段"
            Lzishu.Text = "（一目五行）"
        End If
    End Sub

  
End Class
