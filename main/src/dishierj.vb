''' <summary>
''' A form that acts as a menu page for one stage of a program. On load it asks a yanzh instance for
''' a value and turns it into a stage number shown in Ljibie. Label2 and Label4 behave like image
''' buttons: a hover picture, a one-pixel press effect, and a click that loads a form by reflection.
''' If the wanted DLL (sjyd.dll or ydjc.dll) is in the startup folder, that DLL's form opens.
''' Otherwise the DLL's name is written to figures\xiaz.txt and the form from xiazaid.dll opens
''' instead. Label1_Click asks for confirmation and, after two remote "true" answers, replaces any
''' child form named "aaa" with a new embedded dibaj.
''' </summary>
Public Class dishierj
    Dim yan As New yanzh
    ''' <summary>
    ''' Stage number set in dishierj_Load; it is one above the value returned by yan.yan1.
    ''' </summary>
    Dim jib As Integer
    Private Sub Label2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The image is loaded only when the label has none, so repeated MouseMove events do not
        ' reload the file. MouseLeave clears it, so the next hover loads it again.
        If Label2.Image Is Nothing Then Label2.Image = Image.FromFile(Application.StartupPath + "/image/xxj.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing first releases the file that Image.FromFile holds open. Setting Nothing
        ' afterwards lets MouseMove's check load the image again.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        ' MouseUp moves the label back by the same pixel, so each press and release leaves the
        ' position unchanged.
        Label2.Top += 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top -= 1
    End Sub
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        If System.IO.File.Exists(Application.StartupPath + "\sjyd.dll") Then
            Dim AssObj As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\sjyd.dll") 'DLL中所有类型的容器
            Dim Type As Type = AssObj.GetType("sjyd.sjyd", False) 'DLL中要读取的类型
            ' TryCast yields Nothing if the type is not a Form. ShowDialog blocks until the form
            ' closes, and Dispose then frees it.
            Dim FormObj As Form = TryCast(Activator.CreateInstance(Type), Form) '启动Form窗体的实例

            FormObj.ShowDialog()
            FormObj.Dispose()
        Else
            ' The file is overwritten with only the DLL name before the xiazaid form is shown.
            xieru(Application.StartupPath + "\figures\xiaz.txt", "sjyd.dll")
            Dim AssObj As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll") 'DLL中所有类型的容器
            Dim Type As Type = AssObj.GetType("xiazaid.xiazaid", False) 'DLL中要读取的类型
            Dim FormObj As Form = TryCast(Activator.CreateInstance(Type), Form) '启动Form窗体的实例

            FormObj.ShowDialog()
            FormObj.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Cancel is the default button, and choosing it does nothing.
        If MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
        Else
            ' Both calls must return the exact string "true". And does not short-circuit, so the
            ' second call runs even when the first fails. huoqu supplies the first address from
            ' url.txt.
            If yan.yans(huoqu, "shengjisd") = "true" And yan.yans("http://upgrade.example", "shengjisd") = "true" Then
                MsgBox("恭喜，升级成功！")

                Dim control As Windows.Forms.Control
                For Each control In Me.Controls
                    If control.Name = "aaa" Then
                        control.Dispose()
                    End If
                Next
                ' TopLevel must be False before a Form can be added to another form's Controls.
                ' The Name "aaa" lets a later call find and dispose this instance.
                Dim bibiao As New dibaj
                With bibiao
                    .TopLevel = False
                    .Name = "aaa"
                    .Left = 0
                    .Top = 0
                    Me.Controls.Add(bibiao)
                    bibiao.Show()
                    bibiao.BringToFront()
                End With
            Else
                MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
            End If
        End If
    End Sub
    Public Function huoqu() As String
        ' The whole file is read with the system default encoding, so any trailing newline becomes
        ' part of the returned string.
        Dim filenu As String = Application.StartupPath + "/figures/url.txt"
        Dim reader As New System.IO.StreamReader(filenu, System.Text.Encoding.Default)
        huoqu = reader.ReadToEnd()
        reader.Close()
    End Function
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        ' Append is False, so any existing content is replaced. The text is written in GB2312.
        Dim wr As New System.IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        wr.Write(nr)
        wr.Close()
    End Sub
    Private Sub Label4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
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
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        If System.IO.File.Exists(Application.StartupPath + "\ydjc.dll") Then
            Dim AssObj As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ydjc.dll") 'DLL中所有类型的容器
            Dim Type As Type = AssObj.GetType("ydjc.ydjc", False) 'DLL中要读取的类型
            Dim FormObj As Form = TryCast(Activator.CreateInstance(Type), Form) '启动Form窗体的实例

            FormObj.ShowDialog()
            FormObj.Dispose()
        Else
            xieru(Application.StartupPath + "\figures\xiaz.txt", "ydjc.dll")
            Dim AssObj As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll") 'DLL中所有类型的容器
            Dim Type As Type = AssObj.GetType("xiazaid.xiazaid", False) 'DLL中要读取的类型
            Dim FormObj As Form = TryCast(Activator.CreateInstance(Type), Form) '启动Form窗体的实例

            FormObj.ShowDialog()
            FormObj.Dispose()
        End If
    End Sub
    Private Sub dishierj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' For example, yan1 returning "11" gives jib 12 and the label "第十二阶段". Only 12, 17, 22 up
        ' to 42 (steps of five) change Ljibie; any other value leaves its designer text.
        jib = Int(yan.yan1("yanzhengxinxsdg")) + 1

        If jib = 12 Then
            Ljibie.Text = "第十二阶段"
        End If
        If jib = 17 Then
            Ljibie.Text = "第十七阶段"
        End If
        If jib = 22 Then
            Ljibie.Text = "第二十二阶段"
        End If
        If jib = 27 Then
            Ljibie.Text = "第二十七阶段"
        End If
        If jib = 32 Then
            Ljibie.Text = "第三十二阶段"
        End If
        If jib = 37 Then
            Ljibie.Text = "第三十七阶段"
        End If
        If jib = 42 Then
            Ljibie.Text = "第四十二阶段"
        End If
    End Sub
End Class
