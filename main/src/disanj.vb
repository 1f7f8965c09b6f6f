Imports System.IO
Imports System.Text
Imports system.Runtime.InteropServices.DllImportAttribute

Public Class disanj
    ''' <summary>
    ''' Shared instance used only by Label1_Click for both upgrade checks.
    ''' </summary>
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The Nothing test stops repeated MouseMove events from reloading the file, so the image
        ' is loaded once per hover.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = Image.FromFile(Application.StartupPath + "/image/xxs1.png")
    End Sub
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Image.FromFile keeps the file locked until the image is disposed, so disposing here
        ' releases it before the reference is cleared.
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        Me.Label2.Image = Nothing
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Moves the label down one pixel while pressed and MouseUp moves it back, so the two
        ' handlers must stay paired or the label drifts.
        Me.Label2.Top = Me.Label2.Top + 1
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Me.Label2.Top = Me.Label2.Top - 1
    End Sub
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Me.Label1.Image Is Nothing Then Me.Label1.Image = Image.FromFile(Application.StartupPath + "/image/shengji.png")
    End Sub
    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Me.Label1.Image IsNot Nothing Then Me.Label1.Image.Dispose()
        Me.Label1.Image = Nothing
    End Sub
    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Me.Label1.Top = Me.Label1.Top + 1
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Me.Label1.Top = Me.Label1.Top - 1
    End Sub
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        If System.IO.File.Exists(Application.StartupPath + "\zbsy.dll") = True Then
            ' LoadFrom loads the assembly into the process and the type is looked up by its
            ' namespace.class name. False makes GetType return Nothing instead of throwing when
            ' the type is absent.
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            Dim myt As Type = myass.GetType("zbsy.zbsy", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            ' Shown modally, so this handler waits until the user closes the form and then
            ' disposes it.
            myform.ShowDialog()
            myform.Dispose()
        Else
            ' The missing assembly's file name replaces any earlier content of xiaz.txt, and this
            ' write finishes before the xiazaid form is shown.
            xieru(Application.StartupPath + "\figures\xiaz.txt", "zbsy.dll")
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim myt As Type = myass.GetType("xiazaid.xiazaid", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            myform.ShowDialog()
            myform.Dispose()
        End If
    End Sub
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 makes Cancel the default, so pressing Enter aborts and only OK continues.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim ying As Boolean
        ' Both checks must return exactly the string "true". And, unlike AndAlso, makes both calls
        ' even when the first has already failed. The first check takes the full text of url.txt
        ' as returned by huoqu.
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://upgrade.example", "shengjisd") = "true" Then ying = True
        If ying = True Then
            MsgBox("恭喜，升级成功！")

            Dim ctr As Control
            ' Removes any form embedded by an earlier successful upgrade, found by its name "aaa".
            For Each ctr In Me.Controls
                If ctr.Name = "aaa" Then
                    ctr.Dispose()
                End If
            Next
            Dim form As New disij
            ' A Form can only be added to another control's Controls collection when TopLevel is
            ' False.
            form.TopLevel = False
            ' This name is what the removal loop above looks for on the next upgrade.
            form.Name = "aaa"
            form.Left = 0
            form.Top = 0
            Me.Controls.Add(form)
            form.Show()
            ' Places the embedded form at 0,0 above the labels.
            form.BringToFront()

        Else
            ' Reached when either check returns anything other than "true", and no form is
            ' embedded in that case.
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub
    Public Function huoqu() As String
        Dim str As String = Application.StartupPath + "/figures/url.txt"
        ' Reads with the system default encoding, and the whole file becomes the result, including
        ' any trailing line break.
        Dim sr As New StreamReader(str, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd()
        sr.Close()
    End Function
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        ' False overwrites instead of appending. The text is encoded as GB2312, which can differ
        ' from the default encoding huoqu reads with.
        Dim sw As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))

        sw.Write(nr)

        sw.Close()
    End Sub
    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        ' Same hover pattern as the other labels, with its own picture.
        If Me.Label3.Image Is Nothing Then Me.Label3.Image = Image.FromFile(Application.StartupPath + "/image/xxs2.png")
    End Sub
    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Me.Label3.Image IsNot Nothing Then Me.Label3.Image.Dispose()
        Me.Label3.Image = Nothing
    End Sub
    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Me.Label3.Top = Me.Label3.Top + 1
    End Sub
    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Me.Label3.Top = Me.Label3.Top - 1
    End Sub
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Same flow as Label2_Click, here for sfkz.dll and the type sfkz.sfkz.
        If System.IO.File.Exists(Application.StartupPath + "\sfkz.dll") = True Then
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim myt As Type = myass.GetType("sfkz.sfkz", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            myform.ShowDialog()
            myform.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "sfkz.dll")
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim myt As Type = myass.GetType("xiazaid.xiazaid", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            myform.ShowDialog()
            myform.Dispose()
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Me.Label4.Image Is Nothing Then Me.Label4.Image = Image.FromFile(Application.StartupPath + "/image/cyl.png")
    End Sub
    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Me.Label4.Image IsNot Nothing Then Me.Label4.Image.Dispose()
        Me.Label4.Image = Nothing
    End Sub
    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Me.Label4.Top = Me.Label4.Top + 1
    End Sub
    Private Sub Label4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Me.Label4.Top = Me.Label4.Top - 1
    End Sub
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Same flow as Label2_Click, here for tpwz.dll and the type tpwz.tpwz.
        If System.IO.File.Exists(Application.StartupPath + "\tpwz.dll") = True Then
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\tpwz.dll")
            Dim myt As Type = myass.GetType("tpwz.tpwz", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            myform.ShowDialog()
            myform.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "tpwz.dll")
            Dim myass As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim myt As Type = myass.GetType("xiazaid.xiazaid", False)
            Dim myform As System.Windows.Forms.Form = TryCast(Activator.CreateInstance(myt), Form)
            myform.ShowDialog()
            myform.Dispose()
        End If
    End Sub
End Class
