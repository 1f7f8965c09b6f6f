' A menu form of ten label tiles, each of which opens a training exercise kept in its own DLL in
' the application's startup folder. Hovering over a tile loads a PNG from the image subfolder as
' its picture, and leaving the tile disposes that picture. Pressing a tile nudges it down one
' pixel and releasing it moves it back. Every click except Label2's first turns the string from
' yan.yan1 into a level with Int, adds one and checks the result against that tile's minimum, then
' loads the exercise by reflection and shows its form modally. Those nine handlers fall back to a
' form from qidong.dll whenever anything in their Try block throws.
Imports System.IO
Imports System.Text
''' <summary>
''' Each tile has up to five handlers: MouseMove, MouseLeave, MouseDown, MouseUp and Click. The
''' tiles differ only in image file, DLL and type name and threshold, except Label2's Click, which
''' has no threshold and no Try, so changing one tile means editing all of its handlers.
''' </summary>
Public Class xiangm
    ''' <summary>
    ''' Created with the form and shared by nine click handlers. yan1 is called again on every
    ''' click, so each tile checks the level as it is reported at click time.
    ''' </summary>
    Dim yan As New yanzh
    Private Sub Label2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' MouseMove fires on every movement over the tile; the file is read only while no image is
        ' shown. A missing image file makes FromFile throw here.
        If Me.Label2.Image Is Nothing Then Me.Label2.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/yqo.png")
    End Sub
    ''' <summary>
    ''' Disposing the image releases the bitmap and, because Image.FromFile keeps its source file
    ''' open until the image is disposed, also releases the PNG file. Setting Image to Nothing
    ''' afterwards lets the next MouseMove load it again.
    ''' </summary>
    Private Sub Label2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        If Me.Label2.Image IsNot Nothing Then Me.Label2.Image.Dispose()
        ' Without this reset, the MouseMove guard would find a disposed image that is not Nothing
        ' and would never reload it, so the label would keep a disposed image.
        Me.Label2.Image = Nothing
    End Sub
    Private Sub Label1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        ' Same hover pattern as Label2, using fso.png. All tile images are resolved under the
        ' image folder below Application.StartupPath, so a missing folder makes every hover throw.
        If Me.Label1.Image Is Nothing Then Me.Label1.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/fso.png")
    End Sub
    Private Sub Label1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        If Me.Label1.Image IsNot Nothing Then Me.Label1.Image.Dispose()
        Me.Label1.Image = Nothing
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        ' Each MouseMove handler follows this guard, so a quick series of moves over the tile
        ' reads the file only once per visit.
        If Me.Label3.Image Is Nothing Then Me.Label3.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/tpl.png")
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        If Me.Label3.Image IsNot Nothing Then Me.Label3.Image.Dispose()
        Me.Label3.Image = Nothing
    End Sub
    Private Sub Label4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        If Me.Label4.Image Is Nothing Then Me.Label4.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/cyl.png")
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Me.Label4.Image IsNot Nothing Then Me.Label4.Image.Dispose()
        Me.Label4.Image = Nothing
    End Sub
    Private Sub Label5_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
        If Me.Label5.Image Is Nothing Then Me.Label5.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/hjo.png")
    End Sub

    Private Sub Label5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
        If Me.Label5.Image IsNot Nothing Then Me.Label5.Image.Dispose()
        Me.Label5.Image = Nothing
    End Sub
    Private Sub Label6_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseMove
        If Me.Label6.Image Is Nothing Then Me.Label6.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/ynqo.png")
    End Sub

    Private Sub Label6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.MouseLeave
        If Me.Label6.Image IsNot Nothing Then Me.Label6.Image.Dispose()
        Me.Label6.Image = Nothing
    End Sub
    Private Sub Label7_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label7.MouseMove
        If Me.Label7.Image Is Nothing Then Me.Label7.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxo.png")
    End Sub

    Private Sub Label7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        If Me.Label7.Image IsNot Nothing Then Me.Label7.Image.Dispose()
        Me.Label7.Image = Nothing
    End Sub
    Private Sub Label8_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label8.MouseMove
        ' Label8 and Label9 use distinct files (xxs1.png and xxs2.png) despite their similar
        ' names, so renaming one image affects only its own tile.
        If Me.Label8.Image Is Nothing Then Me.Label8.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxs1.png")
    End Sub

    Private Sub Label8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.MouseLeave
        If Me.Label8.Image IsNot Nothing Then Me.Label8.Image.Dispose()
        Me.Label8.Image = Nothing
    End Sub
    Private Sub Label9_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label9.MouseMove
        If Me.Label9.Image Is Nothing Then Me.Label9.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxs2.png")
    End Sub

    Private Sub Label9_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseLeave
        If Me.Label9.Image IsNot Nothing Then Me.Label9.Image.Dispose()
        Me.Label9.Image = Nothing
    End Sub
    Private Sub Label10_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseMove
        If Me.Label10.Image Is Nothing Then Me.Label10.Image = System.Drawing.Image.FromFile(Application.StartupPath & "/image/xxj.png")
    End Sub

    Private Sub Label10_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.MouseLeave
        If Me.Label10.Image IsNot Nothing Then Me.Label10.Image.Dispose()
        Me.Label10.Image = Nothing
    End Sub
    ''' <summary>
    ''' MouseDown and MouseUp shift Top by one pixel in opposite directions to give a pressed look.
    ''' The control that received the press also receives the matching MouseUp, even if the pointer
    ''' has left it, so each pair returns the tile to its start: for example, Top 40 becomes 41 and
    ''' then 40 again.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Label2.Top = Label2.Top + 1
    End Sub

    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        Label2.Top = Label2.Top - 1
    End Sub
    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        Label1.Top = Label1.Top + 1
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        Label1.Top = Label1.Top - 1
    End Sub
    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Label3.Top = Label3.Top + 1
    End Sub

    Private Sub Label3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseUp
        Label3.Top = Label3.Top - 1
    End Sub
    Private Sub Label4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseDown
        Label4.Top = Label4.Top + 1
    End Sub

    Private Sub Label4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseUp
        Label4.Top = Label4.Top - 1
    End Sub
    Private Sub Label5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseDown
        Label5.Top = Label5.Top + 1
    End Sub

    Private Sub Label5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseUp
        Label5.Top = Label5.Top - 1
    End Sub
    Private Sub Label6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseDown
        Label6.Top = Label6.Top + 1
    End Sub

    Private Sub Label6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseUp
        Label6.Top = Label6.Top - 1
    End Sub
    Private Sub Label7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label7.MouseDown
        Label7.Top = Label7.Top + 1
    End Sub

    Private Sub Label7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label7.MouseUp
        Label7.Top = Label7.Top - 1
    End Sub
    Private Sub Label8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label8.MouseDown
        Label8.Top = Label8.Top + 1
    End Sub

    Private Sub Label8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label8.MouseUp
        Label8.Top = Label8.Top - 1
    End Sub
    Private Sub Label9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label9.MouseDown
        Label9.Top = Label9.Top + 1
    End Sub

    Private Sub Label9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label9.MouseUp
        Label9.Top = Label9.Top - 1
    End Sub
    Private Sub Label10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseDown
        Label10.Top = Label10.Top + 1
    End Sub

    Private Sub Label10_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseUp
        Label10.Top = Label10.Top - 1
    End Sub
    ''' <summary>
    ''' Writes nr to the file at path str as GB2312 text. Passing False for append truncates an
    ''' existing file, so afterwards the file holds only nr, and a missing file is created. A
    ''' nonexistent directory, or an encoding that cannot be obtained, makes this line throw before
    ''' anything is written.
    ''' </summary>
    Public Sub xieru(ByVal str As String, ByVal nr As String)
        Dim sw As StreamWriter = New StreamWriter(str, False, System.Text.Encoding.GetEncoding("GB2312"))
        sw.Write(nr)
        ' Close flushes the writer's buffer to the file. Without it, the text could stay in memory
        ' and the file could be left empty.
        sw.Close()
    End Sub
    ''' <summary>
    ''' This tile has no level check and no Try. It opens whenever yinqied.dll exists, and any
    ''' exception from loading, type lookup or the dialog leaves this handler instead of reaching a
    ''' fallback.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' File.Exists also returns False when the path cannot be checked, so in that case the
        ' message is shown rather than a load attempt.
        If File.Exists(Application.StartupPath & "\yinqied.dll") Then
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\yinqied.dll")
            ' With throwOnError set to False, GetType returns Nothing when yinqied.yinqied is
            ' absent, and Activator.CreateInstance then throws ArgumentNullException.
            Dim type As Type = assembly.GetType("yinqied.yinqied", False)
            ' TryCast yields Nothing when the created object is not a Form, so the ShowDialog call
            ' below would then throw NullReferenceException.
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            ' ShowDialog blocks until the exercise window closes. A form shown modally is not
            ' disposed when it closes, which is why Dispose follows.
            f.ShowDialog()
            f.Dispose()
        Else
            ' Reached only when the DLL file is absent. The message sends the user to the training
            ' mode that downloads exercises.
            MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
        End If

    End Sub

    ''' <summary>
    ''' This tile requires aa of at least 2. The same five steps repeat in every gated handler: read
    ''' the level, compare it, check that the file exists, load the assembly, then show the form.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        Try
            ' Int converts the returned string to a number and rounds it down, and then one is
            ' added. A reported "1" or "1.9" gives aa = 2 and passes, "0" gives 1 and is refused,
            ' and text that cannot be converted throws into the Catch.
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 2 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                ' Reached only after the level check passes, so a user below the threshold sees
                ' the level message even when ciylsd.dll is present.
                If File.Exists(Application.StartupPath & "\ciylsd.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ciylsd.dll")
                    ' The type is looked up as namespace and class both named ciylsd. If either is
                    ' renamed inside the DLL, GetType returns Nothing and the click ends in the
                    ' Catch.
                    Dim type As Type = assembly.GetType("ciylsd.ciylsd", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            ' This Catch receives any exception from the Try: a failed level read, a missing type,
            ' a class that is not a Form, or an exception from the exercise while its dialog is
            ' open. qidong.dll is loaded from the startup folder, as the add-ons are. An exception
            ' thrown here is not caught and leaves the handler.
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Threshold 3: a reported "2" gives aa = 3 and loads tpwz.dll, while "1" gives 2 and is
    ''' refused.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 3 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                ' Checking that the file exists first means a missing exercise produces the
                ' message box rather than the qidong fallback.
                If File.Exists(Application.StartupPath & "\tpwz.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\tpwz.dll")
                    Dim type As Type = assembly.GetType("tpwz.tpwz", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            ' Same fallback as in Label3's Catch: qidong.dll is loaded without an existence check,
            ' so if it is missing the exception escapes this handler.
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Label1 has the same threshold of 2 as Label3, so both tiles unlock at the same reported
    ''' level. Its exercise is ciyld.dll with type ciyld.ciyld.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Try
            ' A reported "0.5" floors to 0, gives aa = 1 and is refused here, even though it is
            ' above zero.
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 2 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\ciyld.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ciyld.dll")
                    Dim type As Type = assembly.GetType("ciyld.ciyld", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Threshold 4: a reported "3" gives aa = 4 and opens ljnl.dll, while "2.9" floors to 2, gives
    ''' 3 and is refused.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 4 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\ljnl.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ljnl.dll")
                    Dim type As Type = assembly.GetType("ljnl.ljnl", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Threshold 5 for ssyd.dll, so a reported level of 4 or more, after rounding down, is
    ''' required.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 5 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\ssyd.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ssyd.dll")
                    Dim type As Type = assembly.GetType("ssyd.ssyd", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Threshold 6 for ssydd.dll, one above Label6's, so these two tiles unlock at consecutive
    ''' levels.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 6 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\ssydd.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\ssydd.dll")
                    Dim type As Type = assembly.GetType("ssydd.ssydd", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Label8 and Label9 use the same threshold of 3 as Label4, so these three tiles unlock
    ''' together.
    ''' </summary>
    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 3 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\zbsy.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\zbsy.dll")
                    Dim type As Type = assembly.GetType("zbsy.zbsy", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Threshold 3 for sfkz.dll with type sfkz.sfkz. As with every tile, the namespace and the
    ''' class share the DLL's base name.
    ''' </summary>
    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 3 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\sfkz.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\sfkz.dll")
                    Dim type As Type = assembly.GetType("sfkz.sfkz", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The highest threshold on the form, 7: a reported "6" gives aa = 7 and opens sjyd.dll, while
    ''' "5.9" floors to 5, gives 6 and is refused.
    ''' </summary>
    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
        Try
            Dim aa As Integer = Int(yan.yan1("yanzhengxinxsdg")) + 1
            If aa < 7 Then
                MsgBox("您还没有训练到此阶段，请按照 我的训练 模式，一步步的升级练习。")
            Else
                If File.Exists(Application.StartupPath & "\sjyd.dll") Then
                    Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\sjyd.dll")
                    Dim type As Type = assembly.GetType("sjyd.sjyd", False)
                    Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
                    f.ShowDialog()
                    f.Dispose()
                Else
                    MsgBox("未找到训练项目，请按照 我的训练 模式练习，会下载相应训练项目")
                End If
            End If
        Catch ex As Exception
            ' This Catch is also reached when the level string cannot be converted, so a failed
            ' level read opens the qidong form instead of showing any message.
            Dim assembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\qidong.dll")
            Dim type As Type = assembly.GetType("qidong.qidong", False)
            Dim f As Form = TryCast(Activator.CreateInstance(type), Form) '实例对象
            f.ShowDialog()
            f.Dispose()
        End Try
    End Sub

End Class
