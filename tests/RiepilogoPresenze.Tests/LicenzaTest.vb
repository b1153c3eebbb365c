''' <summary>
''' La registrazione (Registr) e la password d'avvio (Form8 e Form9).
''' </summary>
Public Class LicenzaTest
    <Fact>
    Public Sub RegistrRifiutaUnaPasswordSbagliata()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   ' The Registr read here is closed before Button2 is clicked, so the Registr
                   ' read again afterwards is the instance that the click made visible.
                   Dim registr As Registr = Global.RiepilogoPresenze.My.MyProject.Forms.Registr
                   registr.Close()
                   f.Button2.PerformClick()
                   registr = Global.RiepilogoPresenze.My.MyProject.Forms.Registr
                   Assert.True(registr.Visible)
                   Assert.Equal("0", registr.TextBox1.Text)
                   ' TextBox2 must equal creaCodice applied to the creation time of the App
                   ' folder, converted to text. That conversion uses the current culture's date
                   ' format, so the expected code depends on both the folder and the culture.
                   Assert.Equal(Module1.creaCodice(New DirectoryInfo(App).CreationTime.ToString), registr.TextBox2.Text)
                   ' The first click uses TextBox3 as it stands. The second uses the shown code
                   ' with extra characters on both sides. Each is rejected with the same message,
                   ' which is why Messaggi holds two identical entries.
                   registr.Button1.PerformClick()
                   registr.TextBox3.Text = "12" & registr.TextBox2.Text & "34"
                   registr.Button1.PerformClick()
                   Assert.Equal({"Password non valida", "Password non valida"}, Messaggi)
                   ' sb.txt staying empty shows that neither rejected attempt was written down.
                   Assert.Equal("", File.ReadAllText(Path.Combine(App, "sb.txt")))
                   Assert.True(registr.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Chiude la finestra principale e le sue compagne, poi riavvia come all'apertura del programma.
    ''' </summary>
    Private Shared Function Riavvia(ByVal cartella As String) As Form1
        ' Setting the default instances to Nothing disposes them, so the next access creates fresh
        ' forms and Form9's check runs again as on a real start.
        Global.RiepilogoPresenze.My.MyProject.Forms.Form1 = Nothing
        Global.RiepilogoPresenze.My.MyProject.Forms.Form9 = Nothing
        Global.RiepilogoPresenze.My.MyProject.Forms.Registr = Nothing
        Return Avvia(cartella)
    End Function

    <Fact>
    Public Sub PasswordDiAvvioGiustaSbagliataEVuota()
        Esegui(Sub()
                   Dim cartella As String = NuovaCartella()
                   Avvia(cartella)
                   Dim protezione As Form8 = Global.RiepilogoPresenze.My.MyProject.Forms.Form8
                   protezione.Show()
                   protezione.TextBox1.Text = "segreta"
                   protezione.Button1.PerformClick()
                   ' The saved file must not contain the password as typed.
                   Assert.DoesNotContain("segreta", File.ReadAllText(Path.Combine(App, "Protezione.txt")))

                   ' All'avvio seguente Form9 chiede la password: prima una sbagliata, poi quella giusta.
                   Dim tentativi As New List(Of String) From {"sbagliata", "segreta"}
                   ' Each call takes the first remaining attempt and clicks Button1, so the list
                   ' is emptied only if Form9 asked twice.
                   AlDialogo = Sub(dialogo As Form)
                                   Dim richiesta As Form9 = CType(dialogo, Form9)
                                   richiesta.TextBox1.Text = tentativi(0)
                                   tentativi.RemoveAt(0)
                                   richiesta.Button1.PerformClick()
                               End Sub
                   Dim f As Form1 = Riavvia(cartella)
                   Assert.Empty(tentativi)
                   ' The first message comes from saving in Form8, the second from the wrong
                   ' attempt. The right attempt adds no message.
                   Assert.Equal({"Password salvata correttamente", "Password errata"}, Messaggi)
                   Assert.Equal(2, f.TreeView1.Nodes.Count)

                   ' Una password vuota toglie la protezione: Form9 si chiude da sé (se chiedesse, il test non finirebbe).
                   protezione = Global.RiepilogoPresenze.My.MyProject.Forms.Form8
                   protezione.Show()
                   protezione.TextBox1.Text = ""
                   protezione.Button1.PerformClick()
                   ' No handler is left to answer Form9, so Riavvia can return only if Form9
                   ' closes without asking.
                   AlDialogo = Nothing
                   Riavvia(cartella)
                   Assert.False(File.Exists(Path.Combine(App, "Protezione.txt")))
                   Assert.Equal("Protezione con password rimossa", Messaggi.Last())
               End Sub)
    End Sub
End Class
