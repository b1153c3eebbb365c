Imports System.IO

''' <summary>
''' Imposta la password che Form9 chiede all'avvio; una casella vuota toglie la protezione.
''' </summary>
Public Class Form8

    ''' <summary>
    ''' La password si salva cifrata con gli stessi argomenti che recuperaCriptati passa a Decrypt.
    ''' </summary>
    Friend Shared Function cifra(ByVal testo As String) As String
        Return Module1.RijndaelSimple.Encrypt(testo, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            File.Delete(Application.StartupPath & "\Protezione.txt")
            MsgBox("Protezione con password rimossa")
        Else
            Dim scrittura As New StreamWriter(Application.StartupPath & "\Protezione.txt")
            scrittura.WriteLine(cifra(TextBox1.Text))
            scrittura.Close()
            MsgBox("Password salvata correttamente")
        End If
        Me.Close()
    End Sub
End Class
