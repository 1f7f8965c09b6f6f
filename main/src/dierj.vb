' Drives a form whose clickable labels either open plug-in forms from assemblies beside the
' executable or perform an upgrade step. Each label shows a hover image loaded from the image
' folder and moves down one pixel while pressed. Clicking a plug-in label loads the named assembly
' by reflection and shows its form modally. If that file is absent, its name is written to
' figures\xiaz.txt and the form from xiazaid.dll is shown instead. The upgrade label checks two
' sources through the yan field and, when both answer "true", embeds a disanj form in place of any
' earlier one.
Imports System.Text
Imports System.IO 

Public Class dierj
    ''' <summary>
    ''' Helper object that the upgrade click uses to query each of its two addresses.
    ''' </summary>
    Dim yan As New yanzh

    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The hover image is read from disk on the first mouse move over the button.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/fso.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing the bitmap releases the file handle that Image.FromFile keeps open, and
        ' clearing the property lets the next MouseMove load the image again.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub
    ''' <summary>
    ''' Paired with MouseUp, this moves the label down 1 pixel on press and back up on release, so
    ''' Top has no net change over a full click.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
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

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' When the plug-in is present, type ciyld.ciyld is created and cast to Form. ShowDialog
        ' blocks until that form closes, and the form is disposed afterwards.
        If File.Exists(Application.StartupPath & "\ciyld.dll") Then
            Dim a As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ciyld.dll")
            Dim t As Type = a.GetType("ciyld.ciyld")
            Dim f As Form = TryCast(Activator.CreateInstance(t), Form)
            f.ShowDialog()
            f.Dispose()
        Else
            ' The missing assembly's file name overwrites xiaz.txt before the form from
            ' xiazaid.dll is created, so the name is already on disk when that form opens.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ciyld.dll")
            Dim at = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim tt = at.GetType("xiazaid.xiazaid")
            Dim ft As Form = TryCast(Activator.CreateInstance(tt), Form)
            ft.ShowDialog()
            ft.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Cancel is the default button, so pressing Enter aborts the upgrade.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Both calls must return the exact string "true". Because And does not short-circuit the
        ' way AndAlso does, the second source is queried even when the first fails. The first
        ' address is read from url.txt by huoqu, and the second is fixed.
        If yan.yans(huoqu, "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim s As Control
            ' Any child already named aaa is disposed, so repeated upgrades do not stack embedded
            ' forms.
            For Each s In Me.Controls
                If s.Name = "aaa" Then
                    s.Dispose()
                End If
            Next
            Dim disanj As New disanj
            ' A Form needs TopLevel False before it can be added to Controls. The form is then
            ' placed at the top-left corner and brought in front of the other controls.
            disanj.TopLevel = False
            disanj.Name = "aaa"
            disanj.Left = 0
            disanj.Top = 0
            Me.Controls.Add(disanj)
            disanj.Show()
            disanj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    ''' <summary>
    ''' Returns the whole of figures/url.txt, read with the system's default ANSI code page and left
    ''' untrimmed, so any trailing newline stays in the returned address.
    ''' </summary>
    Public Function huoqu() As String
        Dim str As String
        Dim path As String = Application.StartupPath & "/figures/url.txt"
        Dim sr As StreamReader = New StreamReader(path, System.Text.Encoding.Default)
        str = sr.ReadToEnd
        sr.Close()

        Return str
    End Function

    ''' <summary>
    ''' Replaces the contents of file str with nr, encoded as GB2312, because append is False. For
    ''' example, xieru(path, "ciyld.dll") leaves exactly those nine characters in the file.
    ''' </summary>
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim sw As StreamWriter
        sw = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))

        sw.Write(nr)
        sw.Close()
    End Sub
    ''' <summary>
    ''' Follows the same load-or-download flow as Label2_Click for ciyld.dll.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(Application.StartupPath & "\ciyld.dll") Then
            Dim a As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ciyld.dll")
            Dim t As Type = a.GetType("ciyld.ciyld")
            Dim f As Form = TryCast(Activator.CreateInstance(t), Form)
            f.ShowDialog()
            f.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ciyld.dll")
            Dim at = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim tt = at.GetType("xiazaid.xiazaid")
            Dim ft As Form = TryCast(Activator.CreateInstance(tt), Form)
            ft.ShowDialog()
            ft.Dispose()
        End If
    End Sub
    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        ' Loads the hover image on first use, and MouseLeave releases it the same way as for the
        ' other labels.
        If Label4.Image Is Nothing Then Label4.Image = Image.FromFile(Application.StartupPath & "/image/tpl.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Label4.Image IsNot Nothing Then Label4.Image.Dispose()
        Label4.Image = Nothing
    End Sub
    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top = Label4.Top + 1
    End Sub
    Private Sub Label4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top = Label4.Top - 1
    End Sub

    ''' <summary>
    ''' Follows the same flow as Label2_Click, but for ciylsd.dll and its type ciylsd.ciylsd.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        If File.Exists(Application.StartupPath & "\ciylsd.dll") Then
            Dim a As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ciylsd.dll")
            Dim t As Type = a.GetType("ciylsd.ciylsd")
            Dim f As Form = TryCast(Activator.CreateInstance(t), Form)
            f.ShowDialog()
            f.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ciylsd.dll")
            Dim at = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim tt = at.GetType("xiazaid.xiazaid")
            Dim ft As Form = TryCast(Activator.CreateInstance(tt), Form)
            ft.ShowDialog()
            ft.Dispose()
        End If
    End Sub
End Class
