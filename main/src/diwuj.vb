Imports System.IO
Imports System.Reflection

''' <summary>
''' A stage screen that opens training modules from separate DLLs and moves the user on to the next
''' stage screen. Label2, Label3 and Label4 each check the startup folder for their module's dll. If
''' the dll is there, they create its form by reflection and show it modally. If not, they write the
''' dll's file name into xiaz.txt with xieru and open the xiazaid downloader form instead. Label1
''' asks the user to confirm, then asks two servers through yan. Only if both answer "true" does it
''' host a new diliuj screen inside this form.
''' </summary>
Public Class diwuj
    ''' <summary>
    ''' The yanzh instance whose yans method Label1_Click calls once for each server.
    ''' </summary>
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The hover image is read from disk only when the label has none. MouseLeave disposes it
        ' and clears it, so the next hover reads the file again.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    ''' <summary>
    ''' The label moves down one pixel while pressed, and MouseUp moves it back, so these two
    ''' handlers must stay paired.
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

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' If the dll is present, the zbsy.zbsy type is created by reflection. Otherwise the
        ' downloader is shown.
        If File.Exists(Application.StartupPath & "\zbsy.dll") = True Then '看是不是下载下来了
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            ' With False as the second argument, GetType returns Nothing instead of throwing when
            ' the type is not in the assembly.
            Dim t As Type = ass.GetType("zbsy.zbsy", False)
            ' A form shown with ShowDialog is not disposed when it closes, so Using disposes it
            ' once the dialog returns.
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        Else
            ' xiaz.txt is overwritten with just the missing dll's file name before the downloader
            ' form opens.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll")
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = ass.GetType("xiazaid.xiazaid", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

        Dim co As Control
        Dim sjsd As diliuj
        ' Cancel is the default button, so pressing Enter does not start an upgrade, which cannot
        ' be undone. The empty Then branch means that choosing Cancel does nothing.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
        Else
            ' Both servers must return exactly "true". The first address is the whole text of
            ' url.txt, as returned by huoqu. And does not short-circuit, so the second server is
            ' asked even when the first one refuses.
            If yan.yans(huoqu(), "shengjisd") = "true" And yan.yans("http://server.example", "shengjisd") = "true" Then
                MsgBox("恭喜，升级成功！")
                ' Any control named "aaa", which is a stage screen hosted by an earlier upgrade,
                ' is disposed before the new screen is added.
                For Each co In Controls
                    If co.Name = "aaa" Then
                        co.Dispose()
                    End If

                Next co
                sjsd = New diliuj
                ' A Form must have TopLevel set to False before it can be added to another
                ' control's Controls collection.
                sjsd.TopLevel = False
                ' This name is what the next upgrade's removal loop matches on.
                sjsd.Name = "aaa"
                sjsd.Left = 0
                sjsd.Top = 0
                Controls.Add(sjsd)
                sjsd.Show()
                sjsd.BringToFront()
            Else
                MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads all of url.txt with the system ANSI code page. Any trailing newline stays part of the
    ''' returned address.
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
    ''' False replaces the file instead of appending to it. The text is written as GB2312, while
    ''' huoqu reads with the system default encoding.
    ''' </summary>
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim sw As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = Image.FromFile(Application.StartupPath & "/image/xxs2.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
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
        ' Same pattern as Label2: sfkz.dll is opened if present, otherwise its name goes to the
        ' downloader.
        If File.Exists(Application.StartupPath & "\sfkz.dll") = True Then '看是不是下载下来了
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim t As Type = ass.GetType("sfkz.sfkz", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "sfkz.dll")
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = ass.GetType("xiazaid.xiazaid", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = Image.FromFile(Application.StartupPath & "/image/ynqo.png")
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

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Same pattern for ssyd.dll and its type ssyd.ssyd.
        If File.Exists(Application.StartupPath & "\ssyd.dll") = True Then '看是不是下载下来了
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\ssyd.dll")
            Dim t As Type = ass.GetType("ssyd.ssyd", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ssyd.dll")
            Dim ass As Assembly
            ass = Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim t As Type = ass.GetType("xiazaid.xiazaid", False)
            Using f As Form = TryCast(Activator.CreateInstance(t), Form)
                f.ShowDialog()
            End Using
        End If
    End Sub
End Class
