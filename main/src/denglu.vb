Imports System.IO
''' <summary>
''' Login form: fields are prefilled from text files under figures, Label1 checks them against a
''' server and saves them on success, and Label2 closes the form.
''' </summary>
Public Class denglu
    ''' <summary>
    ''' Set to 1 when dengluyan catches an exception.
    ''' </summary>
    Dim yu As Integer
    Private Sub denglu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '载入用户信息
        Dim xulll As String
        ' Each file is read whole through huoqu, so a missing file throws here and the form fails
        ' to load, and any trailing line break lands in the text box.
        xulll = Application.StartupPath & "/figures/xulh.txt"
        xuliehao.Text = huoqu(xulll)
        Dim yh As String
        yh = Application.StartupPath & "/figures/yonghu.txt"
        jiqima.Text = huoqu(yh)
        Dim youxiang As String
        youxiang = Application.StartupPath & "/figures/mail.txt"
        mail.Text = huoqu(youxiang)
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        ' MouseMove fires repeatedly, so the Nothing check loads the hover image from disk once
        ' per hover; MouseLeave disposes it and resets it to Nothing so the next hover loads it
        ' again.
        If Label1.Image Is Nothing Then Label1.Image = Image.FromFile(Application.StartupPath & "/image/denglux.jpg")
    End Sub
    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' Moving down one pixel on press and back on release gives a pressed look, so the two
        ' handlers must stay balanced.
        Label1.Top += 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top -= 1
    End Sub
    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' Uses the same hover scheme as Label1, with its own image.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath & "/image/quxiaox.jpg")
    End Sub
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub
    '写入txt信息
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim path As String = str
        ' False overwrites the file instead of appending, so each save replaces the previous
        ' value.
        Dim sw As StreamWriter = New StreamWriter(path, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr) '内容可以为多行
        sw.Close()
    End Sub

    '读取txt信息
    Public Function huoqu(ByVal str As String) As String
        Dim path As String = str
        ' Returns the whole file, line breaks included, and closes the reader before returning.
        Dim sr As StreamReader = New StreamReader(path, System.Text.Encoding.Default)
        Dim line As String
        line = sr.ReadToEnd()
        sr.Close()
        Return line
    End Function
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Or evaluates all three tests, and any empty field stops the click before a network call.
        If xuliehao.Text = "" Or jiqima.Text = "" Or mail.Text = "" Then
            MsgBox("请填全项目")
        Else
            Dim fuw As String
            ' The base address comes from a file, and the query value is the machine code and the
            ' mail joined with no separator.
            fuw = huoqu(Application.StartupPath & "/figures/fuwuqi.txt")
            If dengluyan(fuw & "/bp5/yanzhengsd.php?xinxi=" & jiqima.Text & mail.Text) = 0 Then
                MsgBox("谢谢您使用本软件,您已经登陆！")
                Me.Close()
            Else
                ' Each comparison calls dengluyan again, so a failed first attempt sends one more
                ' request per check, and the calls may return different results.
                If dengluyan(fuw & "/bp5/yanzhengsd.php?xinxi=" & jiqima.Text & mail.Text) = 1 Then
                    MsgBox("您的信息输入似乎有误，如果是购买12小时内，请选择上海服务器登陆。其他原因请联系管理员")
                End If
                If dengluyan(fuw & "/bp5/yanzhengsd.php?xinxi=" & jiqima.Text & mail.Text) = 2 Then
                    MsgBox("请检查网络状态，如确实已经联网，请换服务器再试试")
                End If
            End If
        End If
    End Sub
    '登录验证
    Public Function dengluyan(ByVal str As String) As Integer
        Dim mailinfo As String
        Try
            ' The waiting indicator shows during the request and is hidden again on every return
            ' path, the Catch included.
            Me.shaohou.Visible = True
            Dim geturl As String
            geturl = str
            Dim geimg As System.Net.WebRequest = System.Net.WebRequest.Create(Trim(geturl))
            Dim strimg As System.Net.WebResponse = geimg.GetResponse
            Dim sr As StreamReader = New StreamReader(strimg.GetResponseStream(), System.Text.Encoding.Default)
            mailinfo = sr.ReadToEnd()
            sr.Close()
            Dim imginformation As String
            ' For a reply of a<body>X#Y</body>b<body>Z</body>, getimg yields X#YZ, so img(1) is
            ' YZ.
            imginformation = getimg(mailinfo)
            Dim img() As String = imginformation.Split("#"c)
            ' Success needs three things: the reply contains the trimmed machine code plus mail,
            ' the mail holds an @, and the trimmed serial equals the second #-separated field.
            If mailinfo.Contains(Trim(jiqima.Text & mail.Text)) And mail.Text.Contains("@") Then
                If Trim(xuliehao.Text) = img(1) Then
                    Me.shaohou.Visible = False
                    ' Values are trimmed before saving, so the next Load shows them without
                    ' surrounding spaces.
                    xieru(Application.StartupPath & "/figures/yonghu.txt", Trim(jiqima.Text))
                    xieru(Application.StartupPath & "/figures/xulh.txt", Trim(xuliehao.Text))
                    xieru(Application.StartupPath & "/figures/mail.txt", Trim(mail.Text))
                    Return 0
                Else
                    Me.shaohou.Visible = False
                    Return 1
                End If
            Else
                Me.shaohou.Visible = False
                Return 1
            End If
        Catch ex As Exception
            ' Network errors, failed file writes and body text with no # (once the first test
            ' passes) all end here and return 2.
            yu = 1
            Me.shaohou.Visible = False
            Return 2
        End Try

    End Function
    ''' <summary>
    ''' Joins the text of each &lt;body&gt;...&lt;/body&gt; pair with no separator by recursing on
    ''' what follows, and returns an empty string when either tag is missing.
    ''' </summary>
    Public Function getimg(ByVal str As String) As String
        Dim sstr As String = ""
        Dim sstart As String = "<body>"
        Dim send As String = "</body>"
        Dim start As Integer = str.IndexOf(sstart)
        Dim ending As Integer = str.IndexOf(send)
        If start = -1 Or ending = -1 Then
            Return ""
        End If
        Dim le As Integer = ending - start - sstart.Length
        Dim n As String = str.Substring(start + sstart.Length, le)
        sstr = sstr + n
        ' Cutting at ending+2 keeps the text from 'body>' of the closing tag on, so for the
        ' example above the recursion gets body>b<body>Z</body>.
        Dim an As String = str.Remove(0, ending + 2)
        Dim sn As String = getimg(an)
        sstr = sstr + sn
        Return sstr

    End Function

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub
End Class
