' Imports a chosen text file into the application's Articles folder. On load a timer starts, and
' its first tick stops the timer and runs zuo. zuo reads the source path from filen.txt, loads
' that file, collapses blank lines, hard-wraps each line at 48 characters and saves the result as
' GB2312. The progress bar advances once per inserted break, and the form closes after a
' completion message.
Imports System.Text
Imports System.IO
Public Class daowen
    ''' <summary>
    ''' Accumulates the whole output across all lines; it starts as Nothing, which concatenation
    ''' treats as empty.
    ''' </summary>
    Dim de As String
    Dim fen As Integer
    Dim shi As Integer
    Private Sub daowen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' shi goes from 0 to 1 to 2 within one tick, so the first tick already disables the timer
        ' and calls zuo.
        If shi = 0 Then
            shi = shi + 1
        End If
        If shi = 1 Then
            shi = shi + 1
        End If
        If shi = 2 Then
            Timer1.Enabled = False
            Call zuo()
        End If
    End Sub

    Sub zuo()
        '获取路径
        Dim filenPath As String = Application.StartupPath & "/figures/filen.txt"
        Dim sr As StreamReader = New StreamReader(filenPath, System.Text.Encoding.Default)
        Dim sourcePath As String = sr.ReadToEnd
        sr.Close()
        Dim parts() As String
        Dim fileName As String
        ' filen.txt holds the full path of the picked file, and the part after the last "\" or "/"
        ' names the output; "C:\docs\a.txt" gives "a.txt".
        parts = sourcePath.Split("\"c, "/"c)
        fileName = parts(parts.Length - 1)
        Dim articlePath As String = Application.StartupPath & "/figures\Articles/" & fileName

        '读取TXT文档
        Dim file As StreamReader = New StreamReader(sourcePath, System.Text.Encoding.Default)
        Dim sret As String
        sret = file.ReadToEnd
        file.Close()

        '文档处理
        sret = TrimBlank(sret)


        Dim ret() As String
        ' Splitting only on Cr leaves the following Lf at the start of each later piece, and
        ' WrapText counts it toward the width.
        ret = sret.Split(ControlChars.Cr)

        'ProgressBar进度条
        ProgressBar1.Maximum = sret.Length + 10
        For Each line As String In ret
            de = de & (WrapText(line, 48) & vbNewLine)
        Next
        Dim b As New StreamWriter(articlePath, False, Encoding.GetEncoding("GB2312"))
        b.Write(de)
        b.Close()
        ProgressBar1.Value = ProgressBar1.Maximum
        Application.DoEvents()
        MsgBox("导入完成,请刷新文档列表")
        Me.Close()
    End Sub



    Function WrapText(ByVal data As String, ByVal maxWidth As Integer) As String
        Dim len As Integer = data.Length
        Dim i As Integer
        If (maxWidth <= 0 OrElse len <= maxWidth) Then
            Return data
        End If

        Dim builder As New StringBuilder(data)
        ' CInt rounds, so 130 characters at width 48 gives 2.71, which becomes 3.
        Dim height As Integer = CInt(builder.Length / maxWidth)

        For i = 0 To height
            Dim index As Integer = i * maxWidth
            If (index <> 0) Then

                ' Each earlier break shifts later positions by one newline. For i=2 the insert
                ' goes at 96+2=98.
                Dim me2 As Integer = (i - 1) * Environment.NewLine.Length
                Try
                    builder.Insert(index + me2, Environment.NewLine)
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    Application.DoEvents()
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next
        Return builder.ToString
    End Function


    Function TrimBlank(ByVal sTxt As String) As String
        '空行清除
        Do While InStr(sTxt, vbCrLf & vbCrLf) <> 0
            sTxt = Replace(sTxt, vbCrLf & vbCrLf, vbCrLf)
        Loop
        Return sTxt
    End Function
End Class
