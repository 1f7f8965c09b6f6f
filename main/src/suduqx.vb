''' <summary>
''' Forum page hosted by the 论坛 button: its picture only.
''' </summary>
Public Class suduqx
End Class
