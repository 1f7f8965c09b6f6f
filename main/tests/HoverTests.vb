''' <summary>
''' Checks the hover and press behaviour of the image buttons on every page. Each page form is
''' created, and its buttons are found at any depth as labels with no text and a transparent
''' background. Mouse events are then raised on each button. Moving twice must show one image and
''' keep reusing it, and leaving must clear and dispose it. Pressing must move the label down one
''' pixel and releasing must restore it. NoPress and NoHover name the only exceptions.
''' </summary>
Public Class HoverTests
    ''' <summary>Buttons with no press effect, and the top level's upgrade button, which has no hover image.</summary>
    Private Shared ReadOnly NoPress As String() = {"main.Lxiangm", "main.Lbaob", "main.Lfud", "main.Lxiao", "main.Lguan"}
    Private Const NoHover As String = "dishiqij.Label1"

    <Fact>
    Public Sub EveryButtonShowsItsImageOnceReleasesItAndMovesWhilePressed()
        Dim pages As Type() = {GetType(main), GetType(xiangm), GetType(denglu), GetType(tpgl), GetType(wdgl), GetType(diyij), GetType(dierj),
            GetType(disanj), GetType(disij), GetType(diwuj), GetType(diliuj), GetType(diqij), GetType(dibaj), GetType(dijiuj), GetType(dishij),
            GetType(dishiyij), GetType(dishierj), GetType(dishisanj), GetType(dishisij), GetType(dishiwuj), GetType(dishiliuj), GetType(dishiqij)}
        For Each t In pages
            Dim p As Form = Activator.CreateInstance(t)
            Dim buttons = AllControls(p).OfType(Of Label)().Where(Function(l) l.Text = "" AndAlso l.BackColor = Color.Transparent).ToList()
            Assert.NotEmpty(buttons)
            For Each b In buttons
                Dim name As String = t.Name & "." & b.Name
                Raise(b, "MouseMove")
                Dim shown As Image = b.Image
                Raise(b, "MouseMove")
                ' Xor makes the check work both ways: every button shows an image except
                ' dishiqij.Label1, which must show none.
                Assert.True(b.Image IsNot Nothing Xor name = NoHover, name)
                Assert.True(b.Image Is shown, name)
                Raise(b, "MouseLeave")
                Assert.True(b.Image Is Nothing, name)
                ' Reading Width on a disposed System.Drawing image throws ArgumentException, so
                ' this proves MouseLeave disposed the image and did not just drop it.
                If shown IsNot Nothing Then Assert.Throws(Of ArgumentException)(Function() shown.Width)
                If Not NoPress.Contains(name) Then
                    Dim top As Integer = b.Top
                    Raise(b, "MouseDown")
                    ' The button name is put on both sides so a failed comparison tells which
                    ' button moved wrongly.
                    Assert.Equal(name & (top + 1), name & b.Top)
                    Raise(b, "MouseUp")
                    Assert.Equal(name & top, name & b.Top)
                End If
            Next
        Next
    End Sub

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function
End Class
