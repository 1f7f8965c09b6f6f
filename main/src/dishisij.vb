''' <summary>
''' A stage form whose three labels light up on hover and either launch an optional module or
''' advance to the next stage. Label2 and Label3 each look for a dll beside the executable and, if
''' it exists, create and show its form through reflection. If the dll is missing, they write its
''' name to figures\xiaz.txt and open the form from xiazaid.dll instead. Label1 asks for
''' confirmation, then checks two addresses through yan.yans: the one read from figures/url.txt by
''' huoqu and a fixed one. Only if both answer "true" does it replace any embedded child named "aaa"
''' with a new dishiwuj form.
''' </summary>
Public Class dishisij
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only while none is set, so repeated MouseMove events over the label
        ' do not reopen the png each time.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/hjo.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing before clearing releases the bitmap and the file lock that Image.FromFile
        ' holds, so the next hover loads a fresh copy.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Press moves the label down one pixel and release moves it back up; the two handlers must
        ' stay paired, or the label drifts one pixel per unmatched event.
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
        ' If the module exists, its hjsw.hjsw form is created by reflection, shown modally, and
        ' disposed once ShowDialog returns.
        If System.IO.File.Exists(Application.StartupPath & "\hjsw.dll") Then
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\hjsw.dll")
            Dim t As Type = asm.GetType("hjsw.hjsw", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        Else
            ' The missing module's file name overwrites figures\xiaz.txt before the xiazaid form
            ' is created, so the name is on disk when that form opens.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "hjsw.dll")
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = asm.GetType("xiazaid.xiazaid", False)
            Dim fm As Form = TryCast(Activator.CreateInstance(t), Form)
            fm.ShowDialog()
            fm.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 makes Cancel the default, so pressing Enter backs out of the irreversible step.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' And, unlike AndAlso, always runs both yans calls, so both addresses are contacted even
        ' when the first reply is not "true". The stage advances only if both return exactly
        ' "true".
        If yan.yans(huoqu(), "shengjinl") = "true" And yan.yans("http://server.example", "shengjinl") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim c As Control
            ' An earlier child named "aaa" is disposed, so only one embedded stage form is hosted.
            For Each c In Me.Controls
                If c.Name = "aaa" Then
                    c.Dispose()
                End If
            Next
            ' The next stage is embedded as a non-top-level child at the top-left corner. It is
            ' named "aaa" so that the loop above finds it on a later upgrade.
            Dim dishiwuj As New dishiwuj
            dishiwuj.TopLevel = False
            dishiwuj.Name = "aaa"
            dishiwuj.Left = 0
            dishiwuj.Top = 0
            Me.Controls.Add(dishiwuj)
            dishiwuj.Show()
            dishiwuj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    Function huoqu() As String
        Dim _path As String = Application.StartupPath & "/figures/url.txt"
        ' The whole file is read with the system default ANSI code page, and the text, including
        ' any trailing newline, goes to yans unchanged.
        Dim sr As New System.IO.StreamReader(_path, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd()
        sr.Close()
        Return huoqu
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' Append is False, so each call replaces the file's content, encoded as GB2312.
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
        ' Same path as Label2_Click, for the xxjy module: run xxjy.xxjy if the dll is present,
        ' otherwise record "xxjy.dll" and open the xiazaid form.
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
