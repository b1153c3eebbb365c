''' <summary>
''' L'avvio, con il controllo della prova, la cartella salvata, l'elenco, le categorie e
''' Ordini.txt.
''' </summary>
Public Class AvvioTest
    <Fact>
    Public Sub AvvioCaricaCartellaElencoCategorieEOrdini()
        Esegui(Sub()
                   Dim cartella As String = NuovaCartella()
                   ' The test expects CheckBox5 to be shown and checked once Ordini.txt holds a
                   ' Ditta line.
                   File.WriteAllText(Path.Combine(App, "Ordini.txt"), "Ditta=D01" & vbCrLf)
                   Dim f As Form1 = Avvia(cartella)
                   Assert.Equal(cartella, f.TextBox1.Text)
                   Assert.Equal({"000001 - Rossi_Mario", "000002 - Bianchi_Luca"}, f.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                   ' Categories come back sorted: Operai was inserted first, yet Impiegati is
                   ' listed first.
                   Assert.Equal({"Impiegati", "Operai"}, f.ComboBox7.Items.Cast(Of Object).Select(Function(c) c.ToString).ToArray())
                   Assert.True(f.CheckBox5.Visible And f.CheckBox5.Checked)
                   ' Copia in prova, appena installata: Registr mostra giorni e codice, Button13 è nascosto.
                   Dim registr As Registr = Global.RiepilogoPresenze.My.MyProject.Forms.Registr
                   Assert.True(registr.Visible)
                   ' Esegui leaves sb.txt empty, so the copy counts as unregistered and Registr
                   ' opens with zero days.
                   Assert.Equal("0", registr.TextBox1.Text)
                   Assert.Equal(Module1.creaCodice(New DirectoryInfo(App).CreationTime.ToString), registr.TextBox2.Text)
                   ' An empty TextBox4 means the trial has not run out, so closing Registr would
                   ' not end the program.
                   Assert.Equal("", registr.TextBox4.Text)
                   Assert.False(f.Button13.Visible)
                   Assert.Empty(Messaggi)
                   Assert.Null(Errore())
               End Sub)
    End Sub

    <Fact>
    Public Sub AvvioSenzaElencoLoDice()
        Esegui(Sub()
                   Dim cartella As String = NuovaCartella()
                   File.Delete(Path.Combine(cartella, "Elenco.csv"))
                   Dim f As Form1 = Avvia(cartella)
                   Assert.Equal(0, f.TreeView1.Nodes.Count)
                   ' Single fails unless exactly one message box was shown, so the missing file
                   ' must be reported once and nothing else.
                   Assert.Contains("Non è presente il file 'Elenco.csv'", Messaggi.Single())
               End Sub)
    End Sub
End Class
