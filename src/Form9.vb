Imports System.IO

''' <summary>
''' Chiede all'avvio la password impostata con Form8; chiuderla senza la password giusta termina il
''' programma.
''' </summary>
Public Class Form9
    Dim consentito As Boolean

    ''' <summary>
    ''' Senza password salvata si chiude subito e l'avvio prosegue.
    ''' </summary>
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        consentito = False
        If Not File.Exists(Application.StartupPath & "\Protezione.txt") Then
            consentito = True
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lettura As New StreamReader(Application.StartupPath & "\Protezione.txt")
        Dim salvata As String = lettura.ReadLine
        lettura.Close()
        If Form8.cifra(TextBox1.Text) = salvata Then
            consentito = True
            Me.Close()
        Else
            MsgBox("Password errata")
        End If
    End Sub

    Private Sub Form9_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If consentito = False Then
            Application.Exit()
        End If
    End Sub
End Class
