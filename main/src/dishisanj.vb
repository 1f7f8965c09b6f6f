' Drives a panel of four image-labels: hovering shows a picture, pressing nudges the label down a
' pixel, and clicking opens a feature form or runs an upgrade. Three labels load a form class from
' a DLL beside the executable at run time; when that DLL is absent, its file name is written to
' figures\xiaz.txt and a form from xiazaid.dll is shown instead. The fourth label asks for
' confirmation, checks two sources through the shared yan object, and on success swaps in a
' dishisij form embedded inside this one. Images, DLLs and text files are all found relative to
' Application.StartupPath.
Imports System.Windows.Forms
Imports System.IO

Public Class dishisanj
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only when none is set, so repeated MouseMove events do not reload
        ' the file from disk on every pixel of movement.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/hjo.png")
    End Sub


    ''' <summary>
    ''' Shared instance whose yans method supplies the two results that Label1_Click compares
    ''' against the string "true".
    ''' </summary>
    Dim yan As New yanzh
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Image.FromFile keeps the file open until the image is disposed, so the image is released
        ' here rather than only cleared. The next hover then loads a fresh copy.
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        Me.Label2.Image = Nothing
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' Together with MouseUp this makes a pressed look: down shifts the label 1 pixel, up
        ' shifts it back by the same amount, so the position only stays correct if the two events
        ' come in pairs.
        Label2.Top += 1
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub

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

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click

        ' Reflection expects the DLL to contain a type named hjsw.hjsw that derives from Form. The
        ' form is shown modally and disposed once the dialog closes.
        If IO.File.Exists(Application.StartupPath + "\hjsw.dll") Then
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\hjsw.dll")
            Dim frmtyp As Type = ass.GetType("hjsw.hjsw")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        Else
            ' figures\xiaz.txt is overwritten with just the missing DLL's file name before the
            ' xiazaid form is created.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "hjsw.dll")
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim frmtyp As Type = ass.GetType("xiazaid.xiazaid")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 (Cancel) is the default, so pressing Enter backs out. Only an explicit Cancel
        ' result exits; closing the box any other way returns a different result and the upgrade
        ' goes ahead.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If yan.yans(huoqu(), "shengjinl") = "true" And yan.yans("http://server.example", "shengjinl") = "true" Then
            MsgBox("恭喜，升级成功！")
            ' Existing controls named "aaa" are disposed first, so the embedded form added below
            ' does not sit on top of an earlier one.
            For Each c As Control In Controls
                If c.Name = "aaa" Then
                    c.Dispose()
                End If
            Next
            Dim f As New dishisij
            ' TopLevel must be False before a Form can be added to another control's Controls
            ' collection. Placing it at 0,0 and calling BringToFront puts it over this form's
            ' labels.
            f.TopLevel = False
            f.Name = "aaa"
            f.Left = 0
            f.Top = 0
            Me.Controls.Add(f)
            f.Show()
            f.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub
    Function huoqu() As String
        Dim url As String = Application.StartupPath + "/figures/url.txt"
        ' The whole file is returned as-is with the system default encoding, so any trailing
        ' newline or spaces stay in the value passed to yans.
        Dim sr As StreamReader = New StreamReader(url, System.Text.Encoding.Default)
        Dim strall As String = sr.ReadToEnd
        sr.Close()
        huoqu = strall
    End Function
    Sub xieru(ByVal str As String, ByVal nr As String)
        ' The file is always encoded as GB2312, whatever the encoding used by huoqu when it reads.
        Dim filewrite As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312")) '当File存在时覆盖文件，不存在时则创建，System.Text.Encoding.GetEncoding("GB2312").GetString()这个方法解决中文乱码的问题，很常用
        ' Write adds no line terminator, so the file holds exactly the text in nr.
        filewrite.Write(nr) '将nr写入文件
        filewrite.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Me.Label3.Image Is Nothing Then Me.Label3.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxj.png")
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
    ''' Same load-or-fetch pattern as Label2_Click, but for xxjy.dll and its type xxjy.xxjy.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        If IO.File.Exists(Application.StartupPath + "\xxjy.dll") Then
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xxjy.dll")
            Dim frmtyp As Type = ass.GetType("xxjy.xxjy")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "xxjy.dll")
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim frmtyp As Type = ass.GetType("xiazaid.xiazaid")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Me.Label4.Image Is Nothing Then Me.Label4.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxo.png")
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
    ''' Same load-or-fetch pattern as Label2_Click, but for xinx.dll and its type xinx.xinx.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click

        If IO.File.Exists(Application.StartupPath + "\xinx.dll") Then
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xinx.dll")
            Dim frmtyp As Type = ass.GetType("xinx.xinx")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "xinx.dll")
            Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim frmtyp As Type = ass.GetType("xiazaid.xiazaid")
            Dim frm As Form = TryCast(Activator.CreateInstance(frmtyp), Form)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
End Class
