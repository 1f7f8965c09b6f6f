''' <summary>
''' A stage form with the same three-label layout as the previous stage, advancing to dishiliuj
''' instead of dishiwuj. Hovering loads a png onto a label, and leaving disposes it again. Label2
''' and Label3 start the hjsw or xxjy module from a dll next to the executable through reflection.
''' When that dll is absent, they store the dll name in figures\xiaz.txt and show the xiazaid form.
''' Label1 upgrades only after the user confirms and yan.yans returns "true" for both the address in
''' figures/url.txt and a fixed address. It then swaps the child named "aaa" for a new dishiliuj.
''' </summary>
Public Class dishiwuj
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' Loads only when the label has no image, so pointer movement within the label does not
        ' reload the file.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/hjo.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Dispose first so the bitmap and its lock on the png are freed; clearing the property
        ' afterwards lets the next MouseMove load the image again.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Pairs with MouseUp to nudge the label one pixel down and back, giving a pressed look;
        ' both offsets must stay equal.
        Label2.Top = Label2.Top + 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top = Label2.Top - 1
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Label1.Image Is Nothing Then Label1.Image = Image.FromFile(Application.StartupPath & "/image/shengji.png")
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top = Label1.Top + 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top = Label1.Top - 1
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' When hjsw.dll is present, the form type hjsw.hjsw is created by reflection, shown as a
        ' modal dialog, and disposed after it closes.
        If System.IO.File.Exists(Application.StartupPath & "\hjsw.dll") Then
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\hjsw.dll")
            Dim t As Type = asm.GetType("hjsw.hjsw", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "hjsw.dll")
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Cancel is the default button, so an accidental Enter does not start the upgrade.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Because And does not short-circuit, both yans calls always run. The upgrade goes ahead
        ' only when each returns the exact string "true".
        If yan.yans(huoqu(), "shengjinl") = "true" And yan.yans("http://server.example", "shengjinl") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim c As Control
            ' Removes the currently embedded stage, which carries the name "aaa", before the next
            ' one is added.
            For Each c In Me.Controls
                If c.Name = "aaa" Then
                    c.Dispose()
                End If
            Next
            ' The dishiliuj form is hosted as a child control at 0,0 and named "aaa", so a later
            ' upgrade from it can locate and dispose it the same way.
            Dim dishiliuj As New dishiliuj
            dishiliuj.TopLevel = False
            dishiliuj.Name = "aaa"
            dishiliuj.Left = 0
            dishiliuj.Top = 0
            Me.Controls.Add(dishiliuj)
            dishiliuj.Show()
            dishiliuj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    Function huoqu() As String
        Dim _path As String = Application.StartupPath & "/figures/url.txt"
        ' Returns the full file text in the default ANSI encoding, with no trimming, so any
        ' trailing newline becomes part of the address.
        Dim sr As New System.IO.StreamReader(_path, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd()
        sr.Close()
        Return huoqu
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' Append is off, so the file is rewritten on every call, in GB2312.
        Dim sw As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub
    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = Image.FromFile(Application.StartupPath & "/image/xxj.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Label3.Image IsNot Nothing Then Label3.Image.Dispose()
        Label3.Image = Nothing
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top = Label3.Top + 1
    End Sub

    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top = Label3.Top - 1
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Mirrors Label2_Click for xxjy: open xxjy.xxjy if the dll is present, otherwise store
        ' "xxjy.dll" and show the xiazaid form.
        If System.IO.File.Exists(Application.StartupPath & "\xxjy.dll") Then
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xxjy.dll")
            Dim t As Type = asm.GetType("xxjy.xxjy", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "xxjy.dll")
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub
End Class
