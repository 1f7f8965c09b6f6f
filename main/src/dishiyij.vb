' Presents one stage screen. On load, a value fetched through yan becomes a stage number, and the
' matching stage captions are shown. Four labels that highlight on hover act as buttons. Three of
' them open a module form from a DLL beside the executable; if that DLL is missing, they write its
' file name to figures\xiaz.txt and open the form in xiazaid.dll instead. The fourth asks for
' confirmation and needs two yan checks to both return "true", then swaps any embedded child form
' named "aaa" for a new dishierj form.
Imports System.Windows.Forms.Form
Imports System.IO
Imports System.Text
Public Class dishiyij
    ''' <summary>
    ''' Shared yanzh instance, used both when the form loads and for the upgrade check.
    ''' </summary>
    Dim yan As New yanzh
    ''' <summary>
    ''' Stage number set in dishiyij_Load; the shown code reads it only there.
    ''' </summary>
    Dim jib As Integer
    Private Sub Label2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' The hover image is read from disk on the first mouse move and disposed on MouseLeave.
        If Label2.Image Is Nothing Then Label2.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        ' Disposing frees the bitmap loaded by FromFile, which keeps its source file open while
        ' the image lives. Setting the property to Nothing lets the next MouseMove pass its Is
        ' Nothing test and load the image again.
        If Label2.Image IsNot Nothing Then Label2.Image.Dispose()
        Label2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Pressed effect: MouseDown drops the label one pixel and MouseUp moves it back. The two
    ''' handlers must stay paired or the label drifts.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top = Label2.Top + 1
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top = Label2.Top - 1
    End Sub
    Private Sub Label1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Label1.Image Is Nothing Then Label1.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/shengji.png")
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Label1.Image IsNot Nothing Then Label1.Image.Dispose()
        Label1.Image = Nothing
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top = Label1.Top + 1
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top = Label1.Top - 1
    End Sub


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' If the module DLL is present, its form is shown directly. Otherwise the module's name is
        ' recorded and the xiazaid form is opened in its place.
        If File.Exists(Application.StartupPath + "\zbsy.dll") Then
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
            ' With False, GetType returns Nothing instead of throwing when the type is absent.
            Dim type As System.Type = dll.GetType("zbsy.zbsy", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            ' ShowDialog blocks until the module form closes. A form shown modally is not disposed
            ' on close, hence the explicit Dispose that follows.
            obj.ShowDialog()
            obj.Dispose()
        Else
            ' The file is overwritten with only the DLL name, so it holds the name of the module
            ' most recently requested when the xiazaid form opens.
            xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll")
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim type As System.Type = dll.GetType("xiazaid.xiazaid", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            obj.ShowDialog()
            obj.Dispose()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim answer As DialogResult
        ' Button2 (Cancel) is the default, so pressing Enter backs out of the upgrade.
        answer = MessageBox.Show("您确认要升级吗？一旦升级后，将无法退回。请确认达标后再升级。如果确定升级，点确定，否则点取消", "要升级吗？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If answer = DialogResult.Cancel Then
            Exit Sub
        End If
        ' VB's And does not short-circuit, so both yans calls run even if the first does not
        ' return "true". The first call gets the text read by huoqu, the second a fixed server
        ' address.
        If yan.yans(huoqu, "shengjisd") = "true" And yan.yans("http://fuwuqi.example", "shengjisd") = "true" Then
            MsgBox("恭喜，升级成功！")
            Dim ctl As Control
            ' Removes an earlier embedded stage form, found by the name assigned below.
            For Each ctl In Me.Controls
                If ctl.Name = "aaa" Then ctl.Dispose()
            Next
            Dim dishierj As New dishierj
            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls collection.
            dishierj.TopLevel = False
            dishierj.Name = "aaa"   '给窗体一个名字方便清除
            dishierj.Left = 0
            dishierj.Top = 0
            Me.Controls.Add(dishierj)
            dishierj.Show()
            dishierj.BringToFront()
        Else
            MsgBox("至少有一个服务器没有升级成功，请联系辅导员同步！")
        End If
    End Sub

    Function huoqu() As String
        Dim path As String = Application.StartupPath & "/figures/url.txt"
        ' Reads the whole file with the system default ANSI encoding; any trailing newline stays
        ' in the returned text.
        Dim objReader As New StreamReader(path, System.Text.Encoding.Default)
        huoqu = objReader.ReadToEnd()
        objReader.Close()
    End Function

    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim fs As StreamWriter
        ' False means overwrite rather than append; the text is encoded as GB2312.
        fs = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        fs.Write(nr)
        fs.Close()
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        If Label3.Image Is Nothing Then Label3.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/xxs2.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Label3.Image IsNot Nothing Then Label3.Image.Dispose()
        Label3.Image = Nothing
    End Sub

    Private Sub Label3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top = Label3.Top + 1
    End Sub
    Private Sub Label3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top = Label3.Top - 1
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Same load-or-download flow as Label2_Click, here for sfkz.dll and its sfkz.sfkz form.
        If File.Exists(Application.StartupPath + "\sfkz.dll") Then
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
            Dim type As System.Type = dll.GetType("sfkz.sfkz", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            obj.ShowDialog()
            obj.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "sfkz.dll")
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim type As System.Type = dll.GetType("xiazaid.xiazaid", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            obj.ShowDialog()
            obj.Dispose()
        End If
    End Sub

    Private Sub Label4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Label4.Image Is Nothing Then Label4.Image = System.Drawing.Bitmap.FromFile(Application.StartupPath & "/image/xxo.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Label4.Image IsNot Nothing Then Label4.Image.Dispose()
        Label4.Image = Nothing
    End Sub

    Private Sub Label4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top = Label4.Top + 1
    End Sub
    Private Sub Label4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top = Label4.Top - 1
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Same load-or-download flow as Label2_Click, here for ssydd.dll and its ssydd.ssydd form.
        If File.Exists(Application.StartupPath + "\ssydd.dll") Then
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\ssydd.dll")
            Dim type As System.Type = dll.GetType("ssydd.ssydd", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            obj.ShowDialog()
            obj.Dispose()
        Else
            xieru(Application.StartupPath & "\figures\xiaz.txt", "ssydd.dll")
            Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
            Dim type As System.Type = dll.GetType("xiazaid.xiazaid", False)
            Dim obj As Form = TryCast(System.Activator.CreateInstance(type), Form)
            obj.ShowDialog()
            obj.Dispose()
        End If
    End Sub

    Private Sub dishiyij_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' yan1's result is converted to a number, truncated by Int and incremented. For example, a
        ' result of "15" gives jib 16 and the 第十六阶段 captions. Only 11, 16, 21, 26, 31, 36 and 41
        ' change the labels; any other value leaves their design-time text.
        jib = Int(yan.yan1("yanzhengxinxsdg")) + 1
        If jib = 11 Then
            Ljibie.Text = "第十一阶段"
            Lzishu.Text = "（一行三个视点）"
        End If
        If jib = 16 Then
            Ljibie.Text = "第十六阶段"
            Lzishu.Text = "（一行两个视点）"
        End If
        If jib = 21 Then
            Ljibie.Text = "第二十一阶段"
            Lzishu.Text = "（一目一行）"
        End If
        If jib = 26 Then
            Ljibie.Text = "第二十六阶段"
            Lzishu.Text = "（一目两行）"
        End If
        If jib = 31 Then
            Ljibie.Text = "第三十一阶段"
            Lzishu.Text = "（一目三行）"
        End If
        If jib = 36 Then
            Ljibie.Text = "第三十六阶段"
            Lzishu.Text = "（一目四行）"
        End If
        If jib = 41 Then
            Ljibie.Text = "第四十一阶段"
            Lzishu.Text = "（一目五行）"
        End If
    End Sub
End Class
