' Builds a page of image labels. Hovering over a label shows a picture from the image folder, and
' pressing it nudges the label down one pixel. Three of the clicks share one path: if the named
' DLL sits beside the executable, its form is created by reflection and shown modally. Otherwise
' the DLL name is written to figures\xiaz.txt and the form in xiazaid.dll is shown instead. The
' upgrade click asks for confirmation, checks two servers through yanzh, and on success swaps any
' embedded child named aaa for a new diqij page.
Imports System
Imports System.Media
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports System.IO
Imports System.Text
Imports System.Web
Public Class diliuj
    Dim yan As New yanzh
    ''' <summary>
    ''' The hover picture is read from disk on the first move event. MouseLeave disposes it, so it
    ''' shows only while the pointer is over the label.
    ''' </summary>
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath + "/image/xxs1.png")
    End Sub

    ''' <summary>
    ''' Disposing first releases the file handle that Image.FromFile keeps open. Clearing Image
    ''' afterwards lets the next MouseMove load the picture again rather than draw a disposed one.
    ''' </summary>
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Moves the label down one pixel while it is pressed, and MouseUp moves it back, so each press
    ''' and release leaves Top unchanged: 40 becomes 41 and returns to 40.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub


    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Label1.Image Is Nothing Then Label1.Image = Image.FromFile(Application.StartupPath + "/image/shengji.png")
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

    ''' <summary>
    ''' When zbsy.dll exists, its zbsy.zbsy form is shown modally and disposed after it closes.
    ''' GetType with False returns Nothing for an absent type, which CreateInstance then rejects
    ''' with an exception.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        If (System.IO.File.Exists(Application.StartupPath + "\zbsy.dll")) Then
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            Dim typeFormZC As Type = zc.GetType("zbsy.zbsy", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        Else
            ' The DLL name overwrites xiaz.txt before xiazaid.xiazaid is created, so the file
            ' already holds this name when that form runs.
            xieru(Application.StartupPath + "\figures\xiaz.txt", "zbsy.dll")
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim typeFormZC As Type = zc.GetType("xiazaid.xiazaid", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Button2 is the default, so pressing Enter cancels, and only OK goes on to the server
        ' checks.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' VB's And does not short-circuit, so both yans calls run even when the first result is
        ' not "true". Success needs both to return exactly "true": "true" with "false" falls
        ' through to the failure message.
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim ctl As Control
            ' Any child named aaa, such as a page embedded by an earlier upgrade, is disposed
            ' before the new page takes that name.
            For Each ctl In Me.Controls
                If ctl.Name = "aaa" Then ctl.Dispose()
            Next
            Dim ff As New diqij
            ' A Form must have TopLevel set to False before it can join another control's Controls
            ' collection, or WinForms throws.
            ff.TopLevel = False
            ff.Name = "aaa"
            ff.Left = 0
            ff.Top = 0

            Me.Controls.Add(ff)
            ff.Show()
            ff.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub
    Function huoqu() As String
        Dim path1 As String = Application.StartupPath + "/figures/url.txt"
        Dim sr As New StreamReader(path1, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd
        sr.Close()
    End Function

    ''' <summary>
    ''' Append is False, so the file is replaced by nr in GB2312 and holds only the last name
    ''' written.
    ''' </summary>
    Sub xieru(ByVal str As String, ByVal nr As String)
        Dim strwrite As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        strwrite.Write(nr)
        strwrite.Close()
    End Sub

   
    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = Image.FromFile(Application.StartupPath + "/image/xxs2.png")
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

    ''' <summary>
    ''' Follows the same load-or-download path as Label2_Click, this time for sfkz.dll and its
    ''' sfkz.sfkz form.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        If (System.IO.File.Exists(Application.StartupPath + "\sfkz.dll")) Then
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim typeFormZC As Type = zc.GetType("sfkz.sfkz", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "sfkz.dll")
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim typeFormZC As Type = zc.GetType("xiazaid.xiazaid", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        End If
    End Sub


    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = Image.FromFile(Application.StartupPath + "/image/xxo.png")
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

    ''' <summary>
    ''' Follows the same path for ssydd.dll. Every click handler writes to the same xiaz.txt, so it
    ''' keeps only the most recent name.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        If (System.IO.File.Exists(Application.StartupPath + "\ssydd.dll")) Then
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\ssydd.dll")
            Dim typeFormZC As Type = zc.GetType("ssydd.ssydd", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "ssydd.dll")
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim typeFormZC As Type = zc.GetType("xiazaid.xiazaid", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        End If
    End Sub
End Class
