<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class denglu
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(denglu))
        Me.shaohou = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mail = New System.Windows.Forms.TextBox()
        Me.xuliehao = New System.Windows.Forms.TextBox()
        Me.jiqima = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'shaohou
        '
        Me.shaohou.AutoSize = True
        Me.shaohou.BackColor = System.Drawing.Color.Transparent
        Me.shaohou.ForeColor = System.Drawing.Color.White
        Me.shaohou.Location = New System.Drawing.Point(411, 320)
        Me.shaohou.Name = "shaohou"
        Me.shaohou.Size = New System.Drawing.Size(101, 12)
        Me.shaohou.TabIndex = 12
        Me.shaohou.Text = "正在登陆，请稍候"
        Me.shaohou.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(519, 368)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 34)
        Me.Label2.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(331, 368)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 34)
        Me.Label1.TabIndex = 10
        '
        'mail
        '
        Me.mail.BackColor = System.Drawing.Color.White
        Me.mail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mail.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.mail.Location = New System.Drawing.Point(351, 278)
        Me.mail.Name = "mail"
        Me.mail.Size = New System.Drawing.Size(289, 16)
        Me.mail.TabIndex = 9
        '
        'xuliehao
        '
        Me.xuliehao.BackColor = System.Drawing.Color.White
        Me.xuliehao.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.xuliehao.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.xuliehao.Location = New System.Drawing.Point(351, 237)
        Me.xuliehao.Name = "xuliehao"
        Me.xuliehao.Size = New System.Drawing.Size(289, 16)
        Me.xuliehao.TabIndex = 8
        '
        'jiqima
        '
        Me.jiqima.BackColor = System.Drawing.Color.White
        Me.jiqima.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.jiqima.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.jiqima.Location = New System.Drawing.Point(351, 196)
        Me.jiqima.Name = "jiqima"
        Me.jiqima.Size = New System.Drawing.Size(289, 16)
        Me.jiqima.TabIndex = 7
        '
        'denglu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(867, 509)
        Me.Controls.Add(Me.shaohou)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mail)
        Me.Controls.Add(Me.xuliehao)
        Me.Controls.Add(Me.jiqima)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "denglu"
        Me.Text = "denglu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents shaohou As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mail As System.Windows.Forms.TextBox
    Friend WithEvents xuliehao As System.Windows.Forms.TextBox
    Friend WithEvents jiqima As System.Windows.Forms.TextBox
End Class
