<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dishij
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dishij))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lzishu = New System.Windows.Forms.Label()
        Me.Ljibie = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(45, 195)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 65)
        Me.Label2.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(575, 461)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 34)
        Me.Label1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(45, 285)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 65)
        Me.Label3.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(45, 376)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 65)
        Me.Label4.TabIndex = 6
        '
        'Lzishu
        '
        Me.Lzishu.AutoSize = True
        Me.Lzishu.BackColor = System.Drawing.Color.Transparent
        Me.Lzishu.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Lzishu.ForeColor = System.Drawing.Color.White
        Me.Lzishu.Location = New System.Drawing.Point(528, 111)
        Me.Lzishu.Name = "Lzishu"
        Me.Lzishu.Size = New System.Drawing.Size(122, 22)
        Me.Lzishu.TabIndex = 11
        Me.Lzishu.Text = "（一行三视点）"
        '
        'Ljibie
        '
        Me.Ljibie.AutoSize = True
        Me.Ljibie.BackColor = System.Drawing.Color.Transparent
        Me.Ljibie.Font = New System.Drawing.Font("微软雅黑", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Ljibie.ForeColor = System.Drawing.Color.White
        Me.Ljibie.Location = New System.Drawing.Point(499, 19)
        Me.Ljibie.Name = "Ljibie"
        Me.Ljibie.Size = New System.Drawing.Size(110, 31)
        Me.Ljibie.TabIndex = 10
        Me.Ljibie.Text = "第八阶段"
        '
        'dishij
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(867, 509)
        Me.Controls.Add(Me.Lzishu)
        Me.Controls.Add(Me.Ljibie)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "dishij"
        Me.Text = "diyij"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Lzishu As System.Windows.Forms.Label
    Friend WithEvents Ljibie As System.Windows.Forms.Label
End Class
