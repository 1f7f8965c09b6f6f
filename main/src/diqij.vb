' Builds a page of image labels that share the hover, press and click patterns of diliuj. Each
' click either shows a form from a plugin DLL beside the executable, or writes the DLL name into
' figures\xiaz.txt and shows the xiazaid.xiazaid form. An upgrade routine checks two servers
' through yanzh and, on success, embeds a new dibaj page under the name aaa. huoqu supplies the
' first server address from url.txt, and xieru records the requested DLL name.
Imports System
Imports System.Media
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports System.IO
Imports System.Text
Imports System.Web

Public Class diqij
    Dim yan As New yanzh
    ''' <summary>
    ''' The picture is read from disk on the first move. MouseLeave disposes it so it shows only while
    ''' hovering.
    ''' </summary>
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath + "/image/xxj.png")
    End Sub

    ''' <summary>
    ''' Disposing first frees the file that Image.FromFile holds open, and clearing Image lets the
    ''' next MouseMove load the picture again.
    ''' </summary>
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Applies a one-pixel nudge that MouseUp undoes, giving a pressed look without the label
    ''' drifting.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub

 
    ''' <summary>
    ''' When sjyd.dll exists, its sjyd.sjyd form is shown modally. Otherwise xiaz.txt is overwritten
    ''' with the DLL name before the xiazaid form is created. An absent type makes GetType return
    ''' Nothing and CreateInstance throw.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        If (System.IO.File.Exists(Application.StartupPath + "\sjyd.dll")) Then
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\sjyd.dll")
            Dim typeFormZC As Type = zc.GetType("sjyd.sjyd", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "sjyd.dll")
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim typeFormZC As Type = zc.GetType("xiazaid.xiazaid", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Choosing Cancel, which is the default button, stops here. Otherwise both server checks
        ' run because And evaluates both sides, and only two results of exactly "true" lead to
        ' replacing the aaa child with a dibaj page.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim ctl As Control
            For Each ctl In Me.Controls
                If ctl.Name = "aaa" Then ctl.Dispose()
            Next

            Dim ff As New dibaj
            ' TopLevel must be False before a Form can be added to Controls. The page is placed at
            ' the top-left corner and brought to the front so it covers the labels.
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

    ''' <summary>
    ''' Returns the whole text of url.txt in the default encoding, untrimmed, and a missing file
    ''' throws.
    ''' </summary>
    Function huoqu() As String
        Dim path1 As String = Application.StartupPath + "/figures/url.txt"
        Dim sr As New StreamReader(path1, System.Text.Encoding.Default)
        huoqu = sr.ReadToEnd
        sr.Close()
    End Function

    ''' <summary>
    ''' Replaces the file's content with nr in GB2312, so only the latest requested name remains.
    ''' </summary>
    Sub xieru(ByVal str As String, ByVal nr As String)
        Dim strwrite As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        strwrite.Write(nr)
        strwrite.Close()
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = Image.FromFile(Application.StartupPath + "/image/ceshi.png")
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
    ''' Follows the same load-or-download path for ydjc.dll and its ydjc.ydjc form.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        If (System.IO.File.Exists(Application.StartupPath + "\ydjc.dll")) Then
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\ydjc.dll")
            Dim typeFormZC As Type = zc.GetType("ydjc.ydjc", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "ydjc.dll")
            Dim zc As Assembly = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim typeFormZC As Type = zc.GetType("xiazaid.xiazaid", False)
            Dim frmzc As Form = TryCast(Activator.CreateInstance(typeFormZC), Form)
            frmzc.ShowDialog()
            frmzc.Dispose()
        End If
    End Sub

  
End Class
