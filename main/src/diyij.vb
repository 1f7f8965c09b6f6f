Imports System.IO
Imports System.Reflection

''' <summary>
''' Level 1 page: Label2 opens the module yinqied, or hands it to the downloader when its DLL is
''' missing; Label1 asks both servers for the upgrade and then hosts the level 2 page.
''' </summary>
Public Class diyij
    ''' <summary>
    ''' The one yan instance serves both server checks in Label1_Click: one uses the address
    ''' returned by huoqu and one uses a fixed address.
    ''' </summary>
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only when none is shown, so repeated MouseMove events keep the same
        ' Image object instead of reading the file on every move.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/yqo.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing before clearing releases the image loaded from the file; the next MouseMove
        ' then loads a fresh one.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' The label drops one pixel while pressed and MouseUp takes the same pixel back, so each
        ' down and up pair leaves Top where it was.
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
        ' When yinqied.dll is beside the program, its yinqied.yinqied type is created by
        ' reflection and shown modally; Using disposes the form once the dialog closes.
        If File.Exists(Application.StartupPath & "\yinqied.dll") = True Then
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\yinqied.dll")
            Dim t As Type = ass.GetType("yinqied.yinqied", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        Else
            ' Otherwise the DLL's file name overwrites figures\xiaz.txt, and the xiazaid.xiazaid
            ' form is then loaded and shown modally in the same way.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "yinqied.dll")
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = ass.GetType("xiazaid.xiazaid", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Cancel is the default button, so pressing Enter leaves everything unchanged; only OK
        ' goes on to the server checks.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Both calls must return exactly "true". And, unlike AndAlso, evaluates both calls even
        ' when the first one fails, so both servers are always asked.
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim s As Control
            ' Any page named aaa that was hosted earlier is disposed first, so repeated upgrades
            ' do not stack pages.
            For Each s In Me.Controls
                If s.Name = "aaa" Then
                    s.Dispose()
                End If
            Next
            Dim sj As New dierj
            ' With TopLevel set to False, the dierj form can be added as a child control; the name
            ' aaa is what the removal loop above looks for.
            sj.TopLevel = False
            sj.Name = "aaa"
            sj.Left = 0
            sj.Top = 0
            Me.Controls.Add(sj)
            sj.Show()
            sj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    ''' <summary>
    ''' Returns all of figures/url.txt, read with the system default encoding, as the address for
    ''' the first check; nothing is trimmed, so a trailing newline would stay.
    ''' </summary>
    Public Function huoqu() As String
        Dim url As String
        Dim urltxt = Application.StartupPath & "/figures/url.txt"
        Dim sr As StreamReader = New StreamReader(urltxt, System.Text.Encoding.Default)
        url = sr.ReadToEnd
        sr.Close()
        Return url
    End Function

    ''' <summary>
    ''' Replaces the whole file at str with nr in GB2312, because Append is False; the file is
    ''' created if it does not exist.
    ''' </summary>
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim sw As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub
End Class
