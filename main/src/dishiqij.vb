''' <summary>
''' A form with the same image-button labels and plug-in launching as dishiliuj, shown as the page
''' above it. Label2 and Label3 load hjsw.dll or xxjy.dll when present, and otherwise write that
''' name to figures\xiaz.txt and show the xiazaid.dll form. Label1 offers no further step and only
''' reports that no higher level exists. Hover pictures are loaded on MouseMove and disposed on
''' MouseLeave, and MouseDown and MouseUp shift a label by one pixel and back.
''' </summary>
Public Class dishiqij
    Dim yan As New yanzh
    ' 启用移动添加鼠标事件。
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The Nothing check keeps repeated MouseMove events from loading the picture again while
        ' the pointer stays on the label.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath + "/image/hjo.png") '设置label2的背景图片
    End Sub
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Releases the hover picture's file and memory so the next hover starts from a fresh load.
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        Me.Label2.Image = Nothing             '恢复原来背景图片
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Paired with MouseUp's -1, so the label goes back to its original Top after a click.
        Me.Label2.Top += 1
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Me.Label2.Top -= 1
    End Sub
    '按钮二的三个函数样式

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
        ' Loads the plug-in from the startup folder by path and shows hjsw.hjsw modally; the form
        ' is disposed only after ShowDialog returns.
        If System.IO.File.Exists(Application.StartupPath + "\hjsw.dll") = True Then
            Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\hjsw.dll")
            Dim type1 As Type = assem.GetType("hjsw.hjsw", False)
            Dim fm As Form
            fm = TryCast(Activator.CreateInstance(type1), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else

            ' Records the missing assembly's name in figures\xiaz.txt, replacing earlier content,
            ' before the xiazaid.dll form opens.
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

        ' This page is the last level, so the upgrade button only shows this notice and runs no
        ' checks.
        MsgBox("已经没有更高的级别了！")
    End Sub
    Function huoqu() As String
        Dim path As String = Application.StartupPath + "/figures/url.txt"
        ' Uses the system default encoding and returns the entire file content as a single string.
        Dim sr As New System.IO.StreamReader(path, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd
        sr.Close()
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' Writes with GB2312 and overwrites the file, so it holds only the latest name.
        Dim sw As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        ' Loads xxj.png only when no image is set, which avoids reloading on every pointer move.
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
        ' The same two-way flow as Label2_Click: the xxjy.xxjy form if xxjy.dll exists, otherwise
        ' the xiazaid.dll form after "xxjy.dll" is written to xiaz.txt.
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
