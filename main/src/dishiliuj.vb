''' <summary>
''' A form whose three labels act as image buttons. Hovering over a label loads a picture from the
''' image folder, leaving it disposes and clears that picture, and pressing or releasing nudges the
''' label by one pixel. Label2 and Label3 open a dialog form from a plug-in assembly in the startup
''' folder. If that assembly is absent, they write its file name to figures\xiaz.txt and show the
''' form in xiazaid.dll instead. Label1 asks for confirmation, then needs yan.yans to return "true"
''' for two targets before it embeds a dishiqij form over this one.
''' </summary>
Public Class dishiliuj
    ''' <summary>
    ''' Shared yanzh instance, used by Label1_Click for both checks.
    ''' </summary>
    Dim yan As New yanzh
    ' 启用移动添加鼠标事件。
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' MouseMove fires again and again while the pointer moves, so the image is loaded only
        ' when none is set; otherwise every move would open the file again.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/hjo.png") '设置label2的背景图片
    End Sub
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing before clearing releases the image loaded on hover, and the next hover loads a
        ' fresh copy.
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        Me.Label2.Image = Nothing             '恢复原来背景图片
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' MouseDown and MouseUp shift the label by +1 and -1, so a full click leaves it where it
        ' started and gives a pressed look.
        Me.Label2.Top += 1
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Me.Label2.Top -= 1
    End Sub
    '按钮二的三个函数样式
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Me.Label1.Image Is Nothing Then Me.Label1.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/shengji.png") '设置label1的背景图片
    End Sub
    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Me.Label1.Image IsNot Nothing Then Me.Label1.Image.Dispose()
        Me.Label1.Image = Nothing             '恢复原来背景图片
    End Sub
    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Me.Label1.Top += 1
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Me.Label1.Top -= 1
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' When the plug-in exists, its type hjsw.hjsw is created through reflection and shown as a
        ' dialog; passing False to GetType gives Nothing instead of an exception if the type name
        ' is not found.
        If System.IO.File.Exists(Application.StartupPath + "\hjsw.dll") = True Then
            Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\hjsw.dll")
            Dim type1 As Type = assem.GetType("hjsw.hjsw", False)
            Dim fm As Form
            fm = TryCast(Activator.CreateInstance(type1), Form)
            ' ShowDialog blocks until the dialog closes, so Dispose runs only after the user is
            ' done with it.
            fm.ShowDialog()
            fm.Dispose()
        Else

            ' Overwrites figures\xiaz.txt with the wanted file name just before the xiazaid.dll
            ' form is shown.
            xieru(Application.StartupPath + "\figures\xiaz.txt", "hjsw.dll")

            Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim type1 As Type = assem.GetType("xiazaid.xiazaid", False)
            Dim fm As Form
            fm = TryCast(Activator.CreateInstance(type1), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 (Cancel) is the default, so pressing Enter does not confirm the upgrade.
        Dim result As DialogResult = MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", _
      MessageBoxButtons.OKCancel, _
      MessageBoxIcon.Question, _
      MessageBoxDefaultButton.Button2)

        If (result = DialogResult.Cancel) Then
            Exit Sub
        End If

        ' Both calls use the key "shengjinl": the first target is the text huoqu reads from
        ' url.txt, the second is fixed. With And, both calls run every time, and the upgrade
        ' proceeds only if both return exactly "true".
        If yan.yans(huoqu(), "shengjinl") = "true" And yan.yans("http://upgrade-server.example", "shengjinl") = "true" Then
            MsgBox("恭喜，升级成功！")

            ' Disposes any child named "aaa" left from an earlier embed, so only the new page
            ' remains.
            For Each mc As Control In Me.Controls
                If mc.Name = "aaa" Then
                    mc.Dispose()
                End If
            Next
            Dim a As New dishiqij
            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls; otherwise WinForms throws.
            a.TopLevel = False
            ' The name "aaa" is what the loop above searches for, so a repeated upgrade replaces
            ' the page instead of stacking a second one.
            a.Name = "aaa"
            a.Left = 0
            a.Top = 0
            Me.Controls.Add(a)
            a.Show()
            ' BringToFront puts the embedded page above this form's own labels.
            a.BringToFront()

        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If

    End Sub
    Function huoqu() As String
        Dim path As String = Application.StartupPath + "/figures/url.txt"
        ' Reads the whole file in the system's default ANSI code page and returns it unchanged,
        ' including any trailing line break.
        Dim sr As New System.IO.StreamReader(path, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd
        sr.Close()
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' False means the file is overwritten, not appended to, and the text is encoded as GB2312.
        Dim sw As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Me.Label3.Image Is Nothing Then Me.Label3.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/xxj.png") '设置label3的背景图片
    End Sub
    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Me.Label3.Image IsNot Nothing Then Me.Label3.Image.Dispose()
        Me.Label3.Image = Nothing             '恢复原来背景图片
    End Sub
    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Me.Label3.Top += 1
    End Sub
    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Me.Label3.Top -= 1
    End Sub
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Same flow as Label2_Click, but for xxjy.dll, its type xxjy.xxjy, and the name "xxjy.dll"
        ' written to xiaz.txt.
        If System.IO.File.Exists(Application.StartupPath + "\xxjy.dll") = True Then
            Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xxjy.dll")
            Dim type1 As Type = assem.GetType("xxjy.xxjy", False)
            Dim fm As Form
            fm = TryCast(Activator.CreateInstance(type1), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else

            xieru(Application.StartupPath + "\figures\xiaz.txt", "xxjy.dll")

            Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim type1 As Type = assem.GetType("xiazaid.xiazaid", False)
            Dim fm As Form
            fm = TryCast(Activator.CreateInstance(type1), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub
End Class
