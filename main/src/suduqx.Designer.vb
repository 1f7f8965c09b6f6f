<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class suduqx
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(suduqx))
        Me.SuspendLayout()
        '
        'suduqx
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(867, 509)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "suduqx"
        Me.Text = "suduqx"
        Me.ResumeLayout(False)

    End Sub
End Class
