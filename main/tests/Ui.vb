Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: AssemblyFixture(GetType(ProgramFolder))>

''' <summary>
''' Lays the program folder out as the start command does: the stand-in downloader and start
''' module beside main.exe and the picture and article folders. The program then runs from another
''' current directory, as when it is started from a shortcut.
''' </summary>
Public Class ProgramFolder
    Public Sub New()
        File.Copy(Folder & "handbook.exe", Folder & "qidong.dll", True)
        File.Copy(Folder & "handbook.exe", Folder & "xiazaid.dll", True)
        Directory.CreateDirectory(Folder & "pict")
        Directory.CreateDirectory(Figures & "Articles")
        Directory.SetCurrentDirectory(Path.GetTempPath())
    End Sub
End Class

Module Ui
    Public ReadOnly Folder As String = Application.StartupPath & "/"
    Public ReadOnly Figures As String = Folder & "figures/"

    ''' <summary>
    ''' Runs act while a timer answers every modal window it opens with answer. Returns what each
    ''' showed, in order: a message box's text, or another window's class name.
    ''' </summary>
    Function Dialogs(ByVal act As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal AndAlso answered.Add(f) Then
                                       Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       seen.Add(If(text Is Nothing, f.GetType().FullName, CStr(text.GetValue(f))))
                                       If answer = DialogResult.OK AndAlso TypeOf f.AcceptButton Is Button Then
                                           DirectCast(f.AcceptButton, Button).PerformClick()
                                       Else
                                           f.DialogResult = answer
                                       End If
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Raises a control's event through its protected On... method, as the mouse does.</summary>
    Sub Raise(ByVal c As Control, ByVal name As String)
        Dim mouse As Boolean = name.StartsWith("Mouse") AndAlso name <> "MouseLeave"
        GetType(Control).GetMethod("On" & name, BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(c, {If(mouse, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0), EventArgs.Empty)})
    End Sub

    Sub Click(ByVal f As Control, ByVal name As String)
        Raise(Find(f, name), "Click")
    End Sub

    Function Find(ByVal f As Control, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Clicks a menu button of main and returns the page it hosts in lbeijing.</summary>
    Function Page(ByVal m As main, ByVal button As String) As Form
        Click(m, button)
        Return Find(m, "lbeijing").Controls.Cast(Of Control).Single(Function(c) c.Name = "aaa")
    End Function

    Private menu As main

    ''' <summary>One main window for the tests, shown and past its intro, as a user meets it.</summary>
    Function Opened() As main
        If menu Is Nothing Then
            menu = New main
            menu.Show()
            WaitFor(Function() Find(menu, "lbeijing").Visible, 12)
        End If
        Return menu
    End Function

    ''' <summary>Runs act with figures files holding the texts given as name, text pairs, then puts them back.</summary>
    Sub WithFigures(ByVal act As Action, ByVal ParamArray pairs As String())
        Dim saved As New Dictionary(Of String, Byte())
        For i As Integer = 0 To pairs.Length - 1 Step 2
            saved(pairs(i)) = File.ReadAllBytes(Figures & pairs(i))
            File.WriteAllText(Figures & pairs(i), pairs(i + 1))
        Next
        Try
            act()
        Finally
            For Each kv In saved
                File.WriteAllBytes(Figures & kv.Key, kv.Value)
            Next
        End Try
    End Sub

    ''' <summary>Pumps messages until done gives True or seconds pass.</summary>
    Function WaitFor(ByVal done As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function
End Module
