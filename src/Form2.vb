''' <summary>
''' Error window; Form3 writes the full exception text into TextBox1.
''' </summary>
Public Class Form2

End Class
