''' <summary>
''' Error window; Form1, Form3, Form5 and Form6 write the full exception text into TextBox1.
''' </summary>
Public Class Form2

End Class
