''' <summary>
''' Runs the main window: on load it centres an intro browser with masking labels and shows version
''' and server text read from files under the startup folder, and Timer1 then swaps the intro for
''' the main page after a set number of ticks. Tab labels and tool labels load a hover image on
''' MouseMove and dispose it on MouseLeave, while the three Boolean fields keep the picture of the
''' selected tab. Several clicks replace the child form named "aaa" inside lbeijing with a new
''' non-top-level form placed at WebBrowser2's position. huoqu and xieru carry settings through
''' small text files in the figures folder, server checks use WebRequest, and closing the window
''' ends the process.
''' </summary>
Public Class main
    ''' <summary>
    ''' Tick counter for Timer1_Tick; it starts at 0 and goes back to 0 once the main page is shown.
    ''' </summary>
    Dim ji As Integer

    ''' <summary>
    ''' Selection flags for the three tab labels; each tab's Click handler sets its own flag True
    ''' and the other two False, and that tab's MouseLeave keeps its image only while its flag is
    ''' True.
    ''' </summary>
    Dim xiangm As Boolean
    Dim fud As Boolean
    Dim baob As Boolean
    ''' <summary>
    ''' Shared instance used by Lbaob_Click through yan1 and by duxinxi through huoxinxi.
    ''' </summary>
    Dim yan As New yanzh

    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the intro browser to 35% of the form in each direction and centres it; a 1000x800
        ' form gives a browser of about 350x280 at left 325, top 260.
        Dim lswid As Integer = Int(Me.Width * 0.35)
        Dim lshe As Integer = Int(Me.Height * 0.35)

        Dim ltop As Integer = Int((Me.Height - lshe) / 2)
        Dim lleft As Integer = Int((Me.Width - lswid) / 2)

        WebBrowser1.Width = lswid
        WebBrowser1.Height = lshe

        WebBrowser1.Top = ltop
        WebBrowser1.Left = lleft

        ' Timer1_Tick later hides this browser and loads index.html into WebBrowser2 in its place.
        WebBrowser1.Navigate(Application.StartupPath & "/html/lasertext2.swf")

        ' Three labels mask the browser's edges: lshang covers the top 15% and lxia the bottom
        ' 15%, each 5 pixels wider on both sides, and lzuo covers the left 3%; with a 280-high
        ' browser at top 260, lxia starts at 498 and is 42 high, so it ends at 540 like the
        ' browser.
        lshang.Width = WebBrowser1.Width + 10
        lshang.Height = WebBrowser1.Height * 0.15
        lshang.Top = WebBrowser1.Top
        lshang.Left = WebBrowser1.Left - 5

        lxia.Width = WebBrowser1.Width + 10
        lxia.Height = WebBrowser1.Height * 0.15
        lxia.Top = WebBrowser1.Top + WebBrowser1.Height * 0.85
        lxia.Left = WebBrowser1.Left - 5

        lzuo.Width = WebBrowser1.Width * 0.03
        lzuo.Height = WebBrowser1.Height + 10
        lzuo.Top = WebBrowser1.Top
        lzuo.Left = WebBrowser1.Left - 5

        ' Order matters: the browser goes to the back first and Label1 after it, so Label1 ends up
        ' behind the browser while the three masking labels stay in front of it.
        WebBrowser1.SendToBack()

        ' Label1 fills the whole form as a backdrop; Timer1_Tick hides it once the main page is
        ' up.
        Label1.Width = Me.Width
        Label1.Height = Me.Height
        Label1.Left = 0
        Label1.Top = 0
        Label1.SendToBack()

        ' banb.txt supplies the latest version and the installed one is the fixed text 5.0; if
        ' this read throws because the file is missing, Load stops before the server text below is
        ' set.
        Dim nnr As String = huoqu(Application.StartupPath & "/figures/banb.txt")
        banben.Text = "最新版本：" & nnr & "  您的版本：5.0"

        ' fwqw.txt holds the server name that hfwq_SelectedIndexChanged writes, so a change made
        ' there shows here on the next start.
        Dim nnr2 As String = huoqu(Application.StartupPath & "/figures/fwqw.txt")
        fuwuqiw.Text = "当前服务器：" & nnr2

    End Sub
    ''' <summary>
    ''' Writes nr to the file at str in GB2312, creating it or replacing its contents because the
    ''' False argument turns off appending; the server settings and the saved window point go
    ''' through here.
    ''' </summary>
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim sw As New IO.StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        sw.Close()
    End Sub
    ''' <summary>
    ''' Returns the whole text of the file at str, decoded with Encoding.Default while xieru writes
    ''' GB2312, so non-ASCII text round-trips only when the two are compatible; a missing file
    ''' throws to the caller.
    ''' </summary>
    Public Function huoqu(ByVal str As String) As String
        Dim sr As New IO.StreamReader(str, System.Text.Encoding.Default)
        Dim content As String = sr.ReadToEnd()
        sr.Close()
        Return content
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs the intro by counting ticks: the first tick moves ji from 0 through 1, showing the
    ''' browser and its masks, on to 3; each later tick adds 1, and on the eighth tick ji reaches 10
    ''' and the main page replaces the intro in that same tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ji = 0 Then ji = ji + 1

        If ji = 1 Then
            lzuo.Visible = True
            lshang.Visible = True
            lxia.Visible = True
            WebBrowser1.Visible = True
            ji = (ji + 1)
        End If

        ' Counts ticks while the intro shows; ji never passes 10 because the next block resets it.
        If (ji < 10 And ji > 1) Then
            ji = ji + 1
        End If

        If ji = 10 Then

            ' Stopping the timer first makes the switch run only once; ji is also reset to 0, so
            ' re-enabling Timer1 would replay the intro from the start.
            Timer1.Enabled = False
            WebBrowser2.Navigate(Application.StartupPath & "/html/index.html")
            WebBrowser1.Visible = False
            lzuo.Visible = False
            lshang.Visible = False
            lxia.Visible = False

            ' Centres lbeijing in the form; child forms added later are placed at WebBrowser2's
            ' coordinates inside it.
            lbeijing.Left = (Me.Width - lbeijing.Width) / 2
            lbeijing.Top = (Me.Height - lbeijing.Height) / 2
            lbeijing.Visible = True
            Label1.Visible = False

            ' PointToScreen adds WebBrowser2's screen origin to the form's Location, and the
            ' result is saved as "X,Y" text, for example "120,85", in zuob.txt.
            Dim p As Point = WebBrowser2.PointToScreen(WebBrowser2.FindForm.Location)
            xieru(Application.StartupPath & "/figures/zuob.txt", p.X & "," & p.Y)

            ji = 0

        End If
    End Sub

    ''' <summary>
    ''' Hover handlers share one pattern: MouseMove loads the image from the image folder only while
    ''' none is set, so repeated move events do not reload the file, and MouseLeave disposes and
    ''' clears it.
    ''' </summary>
    Private Sub Lxiangm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lxiangm.MouseMove

        If Lxiangm.Image Is Nothing Then Lxiangm.Image = Image.FromFile(Application.StartupPath & "/image/xiangm.png")

    End Sub

    Private Sub Lxiangm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lxiangm.MouseLeave

        ' Only an unselected tab loses its image; while xiangm is True the highlight stays after
        ' the pointer leaves.
        If xiangm = False AndAlso Lxiangm.Image IsNot Nothing Then Lxiangm.Image.Dispose()
        If xiangm = False Then Lxiangm.Image = Nothing

    End Sub


    Private Sub Lxiangm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lxiangm.Click


        ' Selecting this tab clears the other two flags and their images, so only one tab shows as
        ' selected.
        xiangm = True
        baob = False
        fud = False
        Lxiangm.Image = Image.FromFile(Application.StartupPath & "/image/xiangm.png")

        Lbaob.Image = Nothing
        Lfud.Image = Nothing

        Dim s As Control
        For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
            If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                s.Dispose()     '删除子控件
            End If
        Next

        ' Embeds a form as the panel's page: TopLevel must be False before a Form can be added to
        ' another control's Controls, the name "aaa" lets the next swap find and dispose it, and
        ' it sits at WebBrowser2's Left and Top. Every handler that swaps the page repeats these
        ' steps.
        Dim dyc As New xiangm
        dyc.TopLevel = False
        dyc.Name = "aaa"
        dyc.Left = WebBrowser2.Left
        dyc.Top = WebBrowser2.Top

        lbeijing.Controls.Add(dyc)
        dyc.Show()
        dyc.BringToFront()
        ' The window title follows the selected tab, as in Lbaob_Click and Lfud_Click.
        Me.Text = "速读训练项目"
    End Sub

    Private Sub Lbaob_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lbaob.MouseMove

        If Lbaob.Image Is Nothing Then Lbaob.Image = Image.FromFile(Application.StartupPath & "/image/baob.png")

    End Sub

    Private Sub Lbaob_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbaob.MouseLeave
        ' Same rule as Lxiangm_MouseLeave, keyed on baob.
        If baob = False AndAlso Lbaob.Image IsNot Nothing Then Lbaob.Image.Dispose()
        If baob = False Then Lbaob.Image = Nothing
    End Sub

    ''' <summary>
    ''' Chooses the page from aa: 1 and 2 each get their own page, and 3 to 42 fall into five groups
    ''' by remainder mod 5, where the lowest value of each group gets one page and its seven higher
    ''' values share another. Any other value embeds nothing and leaves the current page in place. A
    ''' group whose listed DLLs are all absent first writes their names to xiaz.txt and opens the
    ''' form from xiazaid.dll modally. The tab state switches to this tab afterwards on every path
    ''' that ends without an exception escaping.
    ''' </summary>
    Private Sub Lbaob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lbaob.Click
        Try
            ' aa is one more than the Int of yan1's result, so a result of 12 gives 13, which has
            ' remainder 3, fails aa = 3 and shows dibaj.
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1      '验证是否有序列号
            If aa = 1 Then
                ' xiaz.txt is written before the dialog form is created, so the name list is
                ' already on disk when that form starts.
                If System.IO.File.Exists(Application.StartupPath & "\yinqied.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "yinqied.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    ' GetType with False returns Nothing instead of throwing when the type is
                    ' absent; CreateInstance then throws and control passes to the Catch below.
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    ' ShowDialog blocks this handler until that form closes, so the page below is
                    ' embedded only afterwards.
                    bb.ShowDialog()
                    bb.Dispose()
                End If
                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next
                Dim dyc As New diyij
                dyc.TopLevel = False
                dyc.Name = "aaa"
                dyc.Left = WebBrowser2.Left
                dyc.Top = WebBrowser2.Top

                lbeijing.Controls.Add(dyc)
                dyc.Show()
                dyc.BringToFront()
            End If

            If aa = 2 Then
                ' Because the checks are joined with And, the dialog opens only when both files
                ' are absent; names are joined with "$", giving "ciylsd.dll$ciyld.dll".
                If System.IO.File.Exists(Application.StartupPath & "\ciylsd.dll") = False And System.IO.File.Exists(Application.StartupPath & "\ciyld.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "ciylsd.dll" & "$" & "ciyld.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If


                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next

                Dim dyc As New dierj
                dyc.TopLevel = False
                dyc.Name = "aaa"
                dyc.Left = WebBrowser2.Left
                dyc.Top = WebBrowser2.Top

                lbeijing.Controls.Add(dyc)
                dyc.Show()
                dyc.BringToFront()
            End If


            ' Remainder-3 group: 3 shows disanj and the other seven values show dibaj, after one
            ' shared DLL check.
            If aa = 3 Or aa = 8 Or aa = 13 Or aa = 18 Or aa = 23 Or aa = 28 Or aa = 33 Or aa = 38 Then

                ' zbsy.dll and sfkz.dll appear in this check and the next three, so once either
                ' exists, none of these four groups opens the dialog, whatever their third file.
                If System.IO.File.Exists(Application.StartupPath & "\zbsy.dll") = False And System.IO.File.Exists(Application.StartupPath & "\sfkz.dll") = False And System.IO.File.Exists(Application.StartupPath & "\tpwz.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll" & "$" & "sfkz.dll" & "$" & "tpwz.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If


                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next
                If aa = 3 Then
                    Dim dyc As New disanj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If

                ' Values above 3 in this group, from 8 to 38 in steps of 5, share dibaj.
                If aa = 8 Or aa = 13 Or aa = 18 Or aa = 23 Or aa = 28 Or aa = 33 Or aa = 38 Then
                    Dim dyc As New dibaj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
            End If

            ' Remainder-4 group: 4 shows disij, and 9 through 39 show dijiuj.
            If aa = 4 Or aa = 9 Or aa = 14 Or aa = 19 Or aa = 24 Or aa = 29 Or aa = 34 Or aa = 39 Then

                If System.IO.File.Exists(Application.StartupPath & "\zbsy.dll") = False And System.IO.File.Exists(Application.StartupPath & "\sfkz.dll") = False And System.IO.File.Exists(Application.StartupPath & "\ljnl.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll" & "$" & "sfkz.dll" & "$" & "ljnl.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If

                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next

                If aa = 4 Then
                    Dim dyc As New disij
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If

                If aa = 9 Or aa = 14 Or aa = 19 Or aa = 24 Or aa = 29 Or aa = 34 Or aa = 39 Then
                    Dim dyc As New dijiuj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
            End If

            ' Remainder-0 group: 5 shows diwuj, and 10 through 40 show dishij.
            If aa = 5 Or aa = 10 Or aa = 15 Or aa = 20 Or aa = 25 Or aa = 30 Or aa = 35 Or aa = 40 Then

                If System.IO.File.Exists(Application.StartupPath & "\zbsy.dll") = False And System.IO.File.Exists(Application.StartupPath & "\sfkz.dll") = False And System.IO.File.Exists(Application.StartupPath & "\ssyd.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll" & "$" & "sfkz.dll" & "$" & "ssyd.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If


                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next
                If aa = 5 Then
                    Dim dyc As New diwuj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
                If aa = 10 Or aa = 15 Or aa = 20 Or aa = 25 Or aa = 30 Or aa = 35 Or aa = 40 Then
                    Dim dyc As New dishij
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
            End If

            ' Remainder-1 group: 6 shows diliuj, and 11 through 41 show dishiyij.
            If aa = 6 Or aa = 11 Or aa = 16 Or aa = 21 Or aa = 26 Or aa = 31 Or aa = 36 Or aa = 41 Then

                If System.IO.File.Exists(Application.StartupPath & "\zbsy.dll") = False And System.IO.File.Exists(Application.StartupPath & "\sfkz.dll") = False And System.IO.File.Exists(Application.StartupPath & "\ssydd.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "zbsy.dll" & "$" & "sfkz.dll" & "$" & "ssydd.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If


                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next
                If aa = 6 Then
                    Dim dyc As New diliuj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
                If aa = 11 Or aa = 16 Or aa = 21 Or aa = 26 Or aa = 31 Or aa = 36 Or aa = 41 Then
                    Dim dyc As New dishiyij
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
            End If

            ' Remainder-2 group: 7 shows diqij, and 12 through 42 show dishierj; its check uses
            ' its own two DLLs and not the zbsy and sfkz pair.
            If aa = 7 Or aa = 12 Or aa = 17 Or aa = 22 Or aa = 27 Or aa = 32 Or aa = 37 Or aa = 42 Then

                If System.IO.File.Exists(Application.StartupPath & "\sjyd.dll") = False And System.IO.File.Exists(Application.StartupPath & "\ydjc.dll") = False Then
                    xieru(Application.StartupPath & "\figures\xiaz.txt", "sjyd.dll" & "$" & "ydjc.dll")
                    Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\xiazaid.dll")
                    Dim cls As System.Type = dyas.GetType("xiazaid.xiazaid", False)
                    Dim bb As Form = System.Activator.CreateInstance(cls)
                    bb.ShowDialog()
                    bb.Dispose()
                End If


                Dim s As Control
                For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
                    If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                        s.Dispose()     '删除子控件
                    End If
                Next
                If aa = 7 Then
                    Dim dyc As New diqij
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
                If aa = 12 Or aa = 17 Or aa = 22 Or aa = 27 Or aa = 32 Or aa = 37 Or aa = 42 Then
                    Dim dyc As New dishierj
                    dyc.TopLevel = False
                    dyc.Name = "aaa"
                    dyc.Left = WebBrowser2.Left
                    dyc.Top = WebBrowser2.Top

                    lbeijing.Controls.Add(dyc)
                    dyc.Show()
                    dyc.BringToFront()
                End If
            End If
        Catch ex As Exception
            ' Reached on any exception in the Try, including a failed yan1 call, a value Int
            ' cannot convert, or a missing assembly or type; it shows the qidong.qidong form from
            ' qidong.dll modally instead. If this load throws too, the exception leaves the
            ' handler and the tab state below is not updated.
            Dim dyas As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim cls As System.Type = dyas.GetType("qidong.qidong", False)
            Dim bb As Form = System.Activator.CreateInstance(cls)
            bb.ShowDialog()
            bb.Dispose()
        End Try

        ' Runs after both the normal path and the fallback, so the tab is selected even when no
        ' page was embedded.
        xiangm = False
        baob = True
        fud = False
        Lbaob.Image = Image.FromFile(Application.StartupPath & "/image/baob.png")
        Lxiangm.Image = Nothing
        Lfud.Image = Nothing
        Me.Text = "我的速读训练"
    End Sub

    Private Sub Lfud_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lfud.MouseMove

        If Lfud.Image Is Nothing Then Lfud.Image = Image.FromFile(Application.StartupPath & "/image/fud.png")

    End Sub

    Private Sub Lfud_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lfud.MouseLeave
        If fud = False AndAlso Lfud.Image IsNot Nothing Then Lfud.Image.Dispose()
        If fud = False Then Lfud.Image = Nothing
    End Sub
    ''' <summary>
    ''' Shows a message, opens a web address through Process.Start, then selects this tab; no page
    ''' is embedded, so whatever lbeijing shows stays.
    ''' </summary>
    Private Sub Lfud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lfud.Click
        MsgBox("如果没有弹出QQ对话框，请加QQ：10000 示例客服 咨询辅导")
        System.Diagnostics.Process.Start("http://wpa.qq.com/msgrd?v=3&uin=10000&site=qq&menu=yes")
        xiangm = False
        baob = False
        fud = True
        Lfud.Image = Image.FromFile(Application.StartupPath & "/image/fud.png")
        Lbaob.Image = Nothing
        Lxiangm.Image = Nothing
        Me.Text = "训练咨询"
    End Sub

    ''' <summary>
    ''' The minimize and close labels use the hover pattern with no selection flag, so their images
    ''' always clear on leave.
    ''' </summary>
    Private Sub Lxiao_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lxiao.MouseMove
        If Lxiao.Image Is Nothing Then Lxiao.Image = Image.FromFile(Application.StartupPath & "/image/mino.gif")
    End Sub

    Private Sub Lxiao_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lxiao.MouseLeave
        If Lxiao.Image IsNot Nothing Then Lxiao.Image.Dispose()
        Lxiao.Image = Nothing
    End Sub

    Private Sub Lxiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lxiao.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Lguan_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lguan.MouseMove
        If Lguan.Image Is Nothing Then Lguan.Image = Image.FromFile(Application.StartupPath & "/image/closeo.gif")
    End Sub

    Private Sub Lguan_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lguan.MouseLeave
        If Lguan.Image IsNot Nothing Then Lguan.Image.Dispose()
        Lguan.Image = Nothing
    End Sub

    Private Sub Lguan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lguan.Click
        ' Closing raises main_FormClosed, which ends the process.
        Me.Close()

    End Sub

    Private Sub main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Exit(0) ends the whole process at once, including any other open forms and the child
        ' forms embedded in lbeijing.
        System.Environment.Exit(0)
    End Sub

    Private Sub Ldengl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ldengl.MouseMove
        If Ldengl.Image Is Nothing Then Ldengl.Image = Image.FromFile(Application.StartupPath & "/image/dengl.png")
    End Sub

    Private Sub Ldengl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ldengl.MouseLeave
        If Ldengl.Image IsNot Nothing Then Ldengl.Image.Dispose()
        Ldengl.Image = Nothing
    End Sub

    ''' <summary>
    ''' MouseDown and MouseUp move the label down one pixel and back as a pressed effect; the pair
    ''' must stay matched or the label drifts a pixel per click.
    ''' </summary>
    Private Sub Ldengl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ldengl.MouseDown
        Ldengl.Top = Ldengl.Top + 1
    End Sub

    Private Sub Ldengl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ldengl.MouseUp
        Ldengl.Top = Ldengl.Top - 1
    End Sub

    Private Sub Lgoum_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgoum.MouseMove

        If Lgoum.Image Is Nothing Then Lgoum.Image = Image.FromFile(Application.StartupPath & "/image/goum.png")

    End Sub

    Private Sub Lgoum_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lgoum.MouseLeave

        If Lgoum.Image IsNot Nothing Then Lgoum.Image.Dispose()
        Lgoum.Image = Nothing

    End Sub

    Private Sub Lgoum_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgoum.MouseDown
        Lgoum.Top = Lgoum.Top + 1
    End Sub

    Private Sub Lgoum_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgoum.MouseUp
        Lgoum.Top = Lgoum.Top - 1
    End Sub

    ''' <summary>
    ''' Same hover and press handlers as the other tool labels, only declared in a different order.
    ''' </summary>
    Private Sub Lgengx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgengx.MouseMove
        If Lgengx.Image Is Nothing Then Lgengx.Image = Image.FromFile(Application.StartupPath & "/image/gengx.png")

    End Sub

    Private Sub Lgengx_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgengx.MouseUp
        Lgengx.Top = Lgengx.Top - 1
    End Sub

    Private Sub Lgengx_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lgengx.MouseDown
        Lgengx.Top = Lgengx.Top + 1
    End Sub

    Private Sub Lgengx_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lgengx.MouseLeave
        If Lgengx.Image IsNot Nothing Then Lgengx.Image.Dispose()
        Lgengx.Image = Nothing
    End Sub

    Private Sub Lzhis_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lzhis.MouseMove
        If Lzhis.Image Is Nothing Then Lzhis.Image = Image.FromFile(Application.StartupPath & "/image/zhis.png")

    End Sub

    Private Sub Lzhis_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lzhis.MouseLeave
        If Lzhis.Image IsNot Nothing Then Lzhis.Image.Dispose()
        Lzhis.Image = Nothing
    End Sub

    Private Sub Lzhis_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lzhis.MouseDown
        Lzhis.Top = Lzhis.Top + 1
    End Sub

    Private Sub Lzhis_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lzhis.MouseUp
        Lzhis.Top = Lzhis.Top - 1
    End Sub

    Private Sub Llunt_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Llunt.MouseMove
        If Llunt.Image Is Nothing Then Llunt.Image = Image.FromFile(Application.StartupPath & "/image/lunt.png")

    End Sub

    Private Sub Llunt_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Llunt.MouseLeave
        If Llunt.Image IsNot Nothing Then Llunt.Image.Dispose()
        Llunt.Image = Nothing
    End Sub

    Private Sub Llunt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Llunt.MouseDown
        Llunt.Top = Llunt.Top + 1
    End Sub

    Private Sub Llunt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Llunt.MouseUp
        Llunt.Top = Llunt.Top - 1
    End Sub


    Private Sub Lshouc_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lshouc.MouseMove
        If Lshouc.Image Is Nothing Then Lshouc.Image = Image.FromFile(Application.StartupPath & "/image/shouc.png")

    End Sub

    Private Sub Lshouc_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lshouc.MouseLeave
        If Lshouc.Image IsNot Nothing Then Lshouc.Image.Dispose()
        Lshouc.Image = Nothing
    End Sub

    Private Sub Lshouc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lshouc.MouseDown
        Lshouc.Top = Lshouc.Top + 1
    End Sub

    Private Sub Lshouc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lshouc.MouseUp
        Lshouc.Top = Lshouc.Top - 1
    End Sub

    ''' <summary>
    ''' Switches the update server: it checks update.txt on the chosen host and only on success
    ''' stores the host in fuwuqi.txt and the display name in fwqw.txt, updating the label at once.
    ''' url.txt is read on every change, even when the second option is picked, so a missing file
    ''' throws here.
    ''' </summary>
    Private Sub hfwq_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hfwq.SelectedIndexChanged
        Dim str As String = huoqu(Application.StartupPath & "/figures/url.txt")
        ' The first option's host comes from url.txt: a base of B is checked at B/update.txt, and
        ' B itself is what gets stored.
        If hfwq.SelectedItem = "上海" Then
            If yuanhuo(str & "/update.txt") = True Then
                xieru(Application.StartupPath & "/figures/fuwuqi.txt", str)
                xieru(Application.StartupPath & "/figures/fwqw.txt", "上海")
                fuwuqiw.Text = "当前服务器：上海"
                MsgBox("更换为上海服务器")
            Else
                MsgBox("更换失败，因为服务器无法连接")
            End If
        End If
        If hfwq.SelectedItem = "香港" Then
            ' The second option uses a fixed host instead of a file.
            If yuanhuo("http://hk.server.example/update.txt") = True Then
                xieru(Application.StartupPath & "/figures/fuwuqi.txt", "http://hk.server.example")
                xieru(Application.StartupPath & "/figures/fwqw.txt", "香港")
                fuwuqiw.Text = "当前服务器：香港"
                MsgBox("更换为香港服务器")
            Else
                MsgBox("更换失败，因为服务器无法连接")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reachability check: True only when the request succeeds and the whole body reads without
    ''' error; the body is discarded, and any exception, such as a malformed address or an HTTP
    ''' error status, gives False. Trim removes spaces around the address first.
    ''' </summary>
    Function yuanhuo(ByVal str As String) As Boolean
        Try
            Dim requester As System.Net.WebRequest
            requester = System.Net.WebRequest.Create(Trim(str))
            Dim response As System.Net.WebResponse
            response = requester.GetResponse
            Dim sr As New System.IO.StreamReader(response.GetResponseStream, System.Text.Encoding.Default)
            Dim cont As String = sr.ReadToEnd()
            sr.Close()

            Return True
        Catch ex As System.Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same request as yuanhuo but returns the body text; a failed request and an empty body both
    ''' return an empty string, so callers cannot tell them apart.
    ''' </summary>
    Function yuanhuo2(ByVal str As String) As String
        Try
            Dim requester As System.Net.WebRequest
            requester = System.Net.WebRequest.Create(Trim(str))
            Dim response As System.Net.WebResponse
            response = requester.GetResponse
            Dim sr As New System.IO.StreamReader(response.GetResponseStream, System.Text.Encoding.Default)
            Dim cont As String = sr.ReadToEnd()
            sr.Close()

            Return cont
        Catch ex As System.Exception

            Return ""

        End Try

    End Function
    Private Sub Lgoum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lgoum.Click
        Me.WindowState = FormWindowState.Minimized
        System.Diagnostics.Process.Start("http://www.shop.example/buy.html")
    End Sub

    ''' <summary>
    ''' Embeds tpgl with the same swap steps as Lxiangm_Click but leaves the tab flags, images and
    ''' title unchanged.
    ''' </summary>
    Private Sub Lgengx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lgengx.Click

        Dim s As Control
        For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
            If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                s.Dispose()     '删除子控件
            End If
        Next

        Dim dyc As New tpgl
        dyc.TopLevel = False
        dyc.Name = "aaa"
        dyc.Left = WebBrowser2.Left
        dyc.Top = WebBrowser2.Top

        lbeijing.Controls.Add(dyc)
        dyc.Show()
        dyc.BringToFront()

    End Sub
    ''' <summary>
    ''' Fetches str relative to the base address in gxurl.txt, so a base of B and str "x.txt"
    ''' request B/x.txt. yan.huoxinxi runs first inside the Try, so its failure, a missing gxurl.txt
    ''' or a network error all show the same message and return an empty string. No return type is
    ''' declared, so the result is typed Object.
    ''' </summary>
    Function duxinxi(ByVal str As String)
        Try
            yan.huoxinxi()
            Dim url As String = huoqu(Application.StartupPath & "\figures\gxurl.txt") & "/" & str
            Dim requester As System.Net.WebRequest
            requester = System.Net.WebRequest.Create(Trim(url))
            Dim response As System.Net.WebResponse
            response = requester.GetResponse
            Dim sr As New System.IO.StreamReader(response.GetResponseStream, System.Text.Encoding.Default)
            Dim cont As String = sr.ReadToEnd()
            sr.Close()
            Return cont

        Catch ex As System.Exception
            MsgBox("网络异常，请稍后再试或者联系管理员")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Embeds wdgl in place of the current page; like the other swap handlers outside the tabs, it
    ''' leaves the tab flags untouched.
    ''' </summary>
    Private Sub Lzhis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lzhis.Click
        Dim s As Control
        For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
            If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                s.Dispose()     '删除子控件
            End If
        Next

        Dim dyc As New wdgl
        dyc.TopLevel = False
        dyc.Name = "aaa"
        dyc.Left = WebBrowser2.Left
        dyc.Top = WebBrowser2.Top

        lbeijing.Controls.Add(dyc)
        dyc.Show()
        dyc.BringToFront()
    End Sub

    ''' <summary>
    ''' Embeds suduqx with the same swap steps.
    ''' </summary>
    Private Sub Llunt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Llunt.Click
        Dim s As Control
        For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
            If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                s.Dispose()     '删除子控件
            End If
        Next

        Dim dyc As New suduqx
        dyc.TopLevel = False
        dyc.Name = "aaa"
        dyc.Left = WebBrowser2.Left
        dyc.Top = WebBrowser2.Top

        lbeijing.Controls.Add(dyc)
        dyc.Show()
        dyc.BringToFront()
    End Sub

    ''' <summary>
    ''' Starts handbook.exe from the startup folder; if the file is missing, Process.Start throws
    ''' and nothing here catches it.
    ''' </summary>
    Private Sub Lshouc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lshouc.Click
        System.Diagnostics.Process.Start(Application.StartupPath & "\handbook.exe")
    End Sub

    ''' <summary>
    ''' Embeds denglu in place of the current page, again without touching the tab state.
    ''' </summary>
    Private Sub Ldengl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ldengl.Click
        Dim s As Control
        For Each s In lbeijing.Controls         '遍历Panel容器的所有子控件
            If s.Name = "aaa" Then          '将子控件的名称和"aaa"比较，相等就删除
                s.Dispose()     '删除子控件
            End If
        Next

        Dim dyc As New denglu
        dyc.TopLevel = False
        dyc.Name = "aaa"
        dyc.Left = WebBrowser2.Left
        dyc.Top = WebBrowser2.Top

        lbeijing.Controls.Add(dyc)
        dyc.Show()
        dyc.BringToFront()
    End Sub
End Class
