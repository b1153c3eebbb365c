Imports System.IO

''' <summary>
''' Registrazione e periodo di prova: Form1 scrive i giorni di utilizzo (TextBox1), il codice da
''' comunicare (TextBox2) e, a prova scaduta, "si" in TextBox4.
''' </summary>
Public Class Registr
    Dim registrato As Boolean = False

    ''' <summary>
    ''' Una password giusta diventa la prima riga di sb.txt, dove Form1_Load la legge; una sbagliata
    ''' o vuota è rifiutata e non si scrive nulla.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Module1.controllaPassword(TextBox3.Text) Then
            Dim scrittura As New StreamWriter(Application.StartupPath & "\sb.txt")
            scrittura.WriteLine(TextBox3.Text)
            scrittura.Close()
            registrato = True
            MsgBox("Applicativo registrato correttamente")
            Me.Close()
        Else
            MsgBox("Password non valida")
        End If
    End Sub

    ''' <summary>
    ''' A prova scaduta e senza una password giusta il programma termina.
    ''' </summary>
    Private Sub Registr_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If TextBox4.Text = "si" And registrato = False Then
            Application.Exit()
        End If
    End Sub
End Class
