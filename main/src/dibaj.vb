' A form that offers a row of hover-highlighted label buttons and shows the user's current stage.
' Three of the labels open a plug-in form loaded by reflection from a DLL in the startup folder.
' If that DLL is absent, they write its file name to figures\xiaz.txt and show the form from
' xiazaid.dll instead. The fourth label runs a confirmed upgrade: two yan.yans checks must both
' return "true", and then the child control named "aaa" is replaced by an embedded dijiuj form. On
' load, a value from yan.yan1 sets the stage texts.
Imports System.Text

Public Class dibaj

    ''' <summary>
    ''' Shared by the load handler and the upgrade click, so both query the same yanzh instance.
    ''' </summary>
    Dim yan As New yanzh
    ''' <summary>
    ''' Stage number worked out in dibaj_Load; the upgrade handler never refreshes it.
    ''' </summary>
    Dim jib As Integer

    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only while none is set, so the many MouseMove events during one
        ' hover read the file once; MouseLeave disposes it and the next hover loads it again.
        If Label2.Image Is Nothing Then Label2.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing before clearing frees the bitmap and the file handle that Bitmap.FromFile
        ' holds, so each hover does not leave an undisposed image behind.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' MouseDown and MouseUp move the label down and back by one pixel to give a pressed look;
        ' the two must stay paired or the label drifts.
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Label1.Image Is Nothing Then Label1.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/shengji.png")
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top += 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top -= 1
    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' If the plug-in is already in the startup folder it is opened directly, with no download
        ' step.
        If IO.File.Exists(Application.StartupPath & "\zbsy.dll") Then
            Dim myAss As Reflection.Assembly _
       = Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            ' The type is looked up as namespace.class, both named after the DLL; with
            ' throwOnError False a missing type yields Nothing rather than an exception here.
            Dim FrmType As Type = myAss.GetType("zbsy.zbsy", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            ' ShowDialog blocks until the user closes the form, and a modal form is not disposed
            ' on close, so Dispose follows explicitly.
            newinst.ShowDialog()
            newinst.Dispose()
        Else
            ' The wanted DLL name overwrites figures\xiaz.txt before the xiazaid form is created
            ' and shown.
            Call xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll")
            Dim myAss As Reflection.Assembly _
      = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim FrmType As Type = myAss.GetType("xiazaid.xiazaid", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            newinst.ShowDialog()
            newinst.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim conT As Control


        ' Button2 is the default, so pressing Enter cancels; only an explicit OK goes on to the
        ' upgrade checks.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
            Exit Sub
        End If
        ' VB's And does not short-circuit, so both yans calls always run even when the first
        ' fails; each result must equal the exact string "true".
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            ' Any earlier embedded form named "aaa" is removed so only one stage form stays inside
            ' this window.
            For Each conT In Controls
                If conT.Name = "aaa" Then
                    conT.Dispose()
                End If
            Next
            Dim dijiuj As New dijiuj
            ' TopLevel must be False before the form is added to Controls, because a top-level
            ' form cannot be a child control.
            dijiuj.TopLevel = False
            ' The name "aaa" is what the removal loop above matches on the next upgrade.
            dijiuj.Name = "aaa"
            dijiuj.Left = 0
            dijiuj.Top = 0
            Me.Controls.Add(dijiuj)
            dijiuj.Show()
            dijiuj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")

        End If
    End Sub
    Function huoqu() As String
        Dim url As String
        Dim s As String = Application.StartupPath & "/figures/url.txt"
        Dim sr As New System.IO.StreamReader(s, System.Text.Encoding.Default)
        url = sr.ReadToEnd()
        sr.Close()
        Return url
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' Append is False, so the file is replaced each time; the text is written as GB2312.
        Dim sw As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/xxs2.png")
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

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Same flow as Label2_Click, here for sfkz.dll and its sfkz.sfkz form.
        If IO.File.Exists(Application.StartupPath & "\sfkz.dll") Then
            Dim myAss As Reflection.Assembly _
       = Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim FrmType As Type = myAss.GetType("sfkz.sfkz", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            newinst.ShowDialog()
            newinst.Dispose()
        Else
            Call xieru(Application.StartupPath & "\figures\xiaz.txt", "sfkz.dll")
            Dim myAss As Reflection.Assembly _
      = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim FrmType As Type = myAss.GetType("xiazaid.xiazaid", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            newinst.ShowDialog()
            newinst.Dispose()
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/cyl.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Label4.Image IsNot Nothing Then Label4.Image.Dispose()
        Label4.Image = Nothing
    End Sub

    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top += 1
    End Sub

    Private Sub Label4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top -= 1
    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Same flow as Label2_Click, here for tpwz.dll and its tpwz.tpwz form.
        If IO.File.Exists(Application.StartupPath & "\tpwz.dll") Then
            Dim myAss As Reflection.Assembly _
       = Reflection.Assembly.LoadFrom(Application.StartupPath & "\tpwz.dll")
            Dim FrmType As Type = myAss.GetType("tpwz.tpwz", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            newinst.ShowDialog()
            newinst.Dispose()
        Else
            Call xieru(Application.StartupPath & "\figures\xiaz.txt", "tpwz.dll")
            Dim myAss As Reflection.Assembly _
      = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim FrmType As Type = myAss.GetType("xiazaid.xiazaid", False)
            Dim newinst As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(FrmType), System.Windows.Forms.Form)
            newinst.ShowDialog()
            newinst.Dispose()
        End If
    End Sub

    Private Sub dibaj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Int drops any fraction, then one is added; for example a value of 7 gives jib = 8, which
        ' selects the stage-eight texts below.
        jib = Int(yan.yan1("yanzhengxinxsdg")) + 1
        ' Only 8, 13, 18, 23, 28, 33 and 38 (steps of five) change the labels; any other jib
        ' leaves their designer text as it is.
        If jib = 8 Then
            Ljibie.Text = "第八阶段"
            Lzishu.Text = "（一行三个视点）"
        End If
        If jib = 13 Then
            Ljibie.Text = "第十三阶段"
            Lzishu.Text = "（一行两个视点）"
        End If
        If jib = 18 Then
            Ljibie.Text = "第十八阶段"
            Lzishu.Text = "（一目一行）"
        End If
        If jib = 23 Then
            Ljibie.Text = "第二十三阶段"
            Lzishu.Text = "（一目两行）"
        End If
        If jib = 28 Then
            Ljibie.Text = "第二十八阶段"
            Lzishu.Text = "（一目三行）"
        End If
        If jib = 33 Then
            Ljibie.Text = "第三十三阶段"
            Lzishu.Text = "（一目四行）"
        End If
        If jib = 38 Then
            Ljibie.Text = "第三十八阶段"
            Lzishu.Text = "（一目五行）"
        End If

    End Sub
End Class
