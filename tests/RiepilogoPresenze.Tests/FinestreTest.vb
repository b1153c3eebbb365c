''' <summary>
''' Le altre finestre: Form7 (filtri), Form4 (liste), Form5 (timbrature) e Form6 (costi).
''' </summary>
Public Class FinestreTest
    ''' <summary>
    ''' Returns the codes of checked nodes, since each node's text starts with the six-digit code,
    ''' as in 000001 - Rossi_Mario.
    ''' </summary>
    Private Shared Function Spuntati(ByVal f As Form1) As String()
        Return f.TreeView1.Nodes.Cast(Of TreeNode).Where(Function(n) n.Checked).Select(Function(n) n.Text.Substring(0, 6)).ToArray()
    End Function

    ''' <summary>Apre i filtri con "Filtra Lista" e conferma con il filtro scelto.</summary>
    Private Shared Sub Filtra(ByVal f As Form1, ByVal scegli As Action(Of Form7))
        ' Aiuto.Rispondi calls this on the open modal form through BeginInvoke, so the choices
        ' below run while Button8's dialog is showing.
        AlDialogo = Sub(dialogo As Form)
                        Dim filtri As Form7 = CType(dialogo, Form7)
                        scegli(filtri)
                        filtri.Button1.PerformClick()
                        ' If confirming left the filters open after a refused choice, closing them
                        ' ends the modal loop so that Button8's click can return.
                        If filtri.Visible Then filtri.Close()
                    End Sub
        ' PerformClick returns only after the dialog closes.
        f.Button8.PerformClick()
    End Sub

    <Fact>
    Public Sub FiltriPerListaOpzionaleECategoria()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   Directory.CreateDirectory(Path.Combine(App, "Liste"))
                   ' A list file holds one code per line, followed by a semicolon.
                   File.WriteAllText(Path.Combine(App, "Liste", "Ufficio.txt"), "000002;" & vbCrLf)
                   f.TreeView1.Nodes(0).Checked = True
                   Filtra(f, Sub(filtri) filtri.ComboBox6.Text = "Ufficio")
                   ' Node 0 was checked before, so applying a filter replaces the selection rather
                   ' than adding to it.
                   Assert.Equal({"000002"}, Spuntati(f))
                   ' Una lista scritta a mano che non c'è.
                   Filtra(f, Sub(filtri) filtri.ComboBox6.Text = "Magazzino")
                   ' A list name typed by hand and absent from Liste gives a message, and Single
                   ' requires that it is the only one.
                   Assert.Equal("Lista non trovata", Messaggi.Single())
                   Messaggi.Clear()
                   ' Turno A is the shift stored for 000001 in the database.
                   Filtra(f, Sub(filtri) filtri.ComboBox1.Text = "Turno A")
                   Assert.Equal({"000001"}, Spuntati(f))
                   ' Impiegati is the category of 000002.
                   Filtra(f, Sub(filtri) filtri.ComboBox2.Text = "Impiegati")
                   Assert.Equal({"000002"}, Spuntati(f))
                   Filtra(f, Sub(filtri)
                                 Assert.Equal({"Impiegati", "Operai"}, filtri.ComboBox2.Items.Cast(Of Object).Select(Function(c) c.ToString).ToArray())
                             End Sub)
                   ' Confirming with no filter chosen shows this message; Messaggi was cleared
                   ' before, so it is the only one, and afterwards no node is checked.
                   Assert.Equal({"Selezionare almeno un filtro"}, Messaggi)
                   Assert.Empty(Spuntati(f))
               End Sub)
    End Sub

    <Fact>
    Public Sub ListeNuovaSalvaECancella()
        Esegui(Sub()
                   Avvia(NuovaCartella())
                   Dim filtri As Form7 = Global.RiepilogoPresenze.My.MyProject.Forms.Form7
                   ' Form7 is shown non-modally so its Button8 can be clicked, after which the
                   ' test works on Form4's default instance.
                   filtri.Show()
                   filtri.Button8.PerformClick()
                   Dim liste As Form4 = Global.RiepilogoPresenze.My.MyProject.Forms.Form4
                   liste.TreeView1.Nodes(1).Checked = True
                   liste.TextBox1.Text = "Ufficio"
                   ' Button2 saves the checked codes under the name in TextBox1.
                   liste.Button2.PerformClick()
                   Dim lista As String = Path.Combine(App, "Liste", "Ufficio.txt")
                   Assert.Equal("000002;", File.ReadAllLines(lista)(0))
                   Assert.Equal({"Ufficio"}, liste.ComboBox1.Items.Cast(Of Object).Select(Function(c) c.ToString).ToArray())
                   ' After saving, the checks are cleared for the next list.
                   Assert.False(liste.TreeView1.Nodes(1).Checked)
                   liste.TreeView1.Nodes(0).Checked = True
                   liste.TextBox1.Text = "Reparto"
                   liste.Button2.PerformClick()
                   liste.ComboBox1.SelectedIndex = liste.ComboBox1.Items.IndexOf("Reparto")
                   ' Selecting a list puts its name in TextBox1 and checks its codes.
                   liste.ComboBox1.SelectedIndex = liste.ComboBox1.Items.IndexOf("Ufficio")
                   Assert.Equal("Ufficio", liste.TextBox1.Text)
                   ' Scegliere un'altra lista toglie le spunte della precedente.
                   Assert.False(liste.TreeView1.Nodes(0).Checked)
                   Assert.True(liste.TreeView1.Nodes(1).Checked)
                   ' Button3 deletes the list selected in ComboBox1, here Ufficio, removing both
                   ' the file and the combo entry.
                   liste.Button3.PerformClick()
                   Assert.False(File.Exists(lista))
                   Assert.Equal({"Reparto"}, liste.ComboBox1.Items.Cast(Of Object).Select(Function(c) c.ToString).ToArray())
                   Assert.Equal({"Lista salvata correttamente", "Lista salvata correttamente", "Lista cancellata correttamente"}, Messaggi)
               End Sub)
    End Sub

    <Fact>
    Public Sub TimbratureCaricaSalvaRifiutaEdElimina()
        Esegui(Sub()
                   Dim cartella As String = CartellaAprile()
                   Dim f As Form1 = Avvia(cartella)
                   f.Button10.PerformClick()
                   Dim timbrature As Form5 = Global.RiepilogoPresenze.My.MyProject.Forms.Form5
                   timbrature.ComboBox1.Text = "2014"
                   timbrature.ComboBox2.Text = "04"
                   timbrature.ComboBox3.Text = "1"
                   timbrature.ComboBox4.Text = "2014"
                   timbrature.ComboBox5.Text = "04"
                   timbrature.ComboBox6.Text = "2"
                   ' For 1 to 2 April 2014, two employees on two days give four rows.
                   timbrature.Button1.PerformClick()
                   Dim griglia As DataGridView = timbrature.DataGridView1
                   Assert.Equal(4, griglia.Rows.Count)
                   Assert.Equal("Bianchi_Luca", griglia.Rows(1).Cells(1).Value)
                   ' Column 15 holds the day's total: 22:00 to 06:00 crosses midnight and counts
                   ' as 8 hours.
                   Assert.Equal("08:00:00", griglia.Rows(1).Cells(15).Value)

                   Dim giorno1 As String = Path.Combine(cartella, "2014-04", "1.csv")
                   griglia.CurrentCell = griglia.Rows(0).Cells(0)
                   ' Making row 0 current loads its stamps into the edit boxes; Timbr_4 is the
                   ' fourth stamp, 17:00:00.
                   Assert.Equal("17:00:00", timbrature.Timbr_4TextBox.Text)
                   timbrature.Timbr_4TextBox.Text = "17:30:00"
                   timbrature.Button3.PerformClick()
                   ' Button3 rewrites only the line of 000001 in 1.csv; the line of 000002 is kept
                   ' as it was.
                   Assert.Equal({"000001;08:00:00;12:00:00;13:00:00;17:30:00", "000002;22:00:00;06:00:00"}, File.ReadAllLines(giorno1))

                   griglia.CurrentCell = griglia.Rows(0).Cells(0)
                   timbrature.Timbr_2TextBox.Text = "25:99"
                   timbrature.Button3.PerformClick()
                   ' 25:99 is not a valid time, so the message is shown and the file stays
                   ' unchanged.
                   Assert.Equal("000001;08:00:00;12:00:00;13:00:00;17:30:00", File.ReadAllLines(giorno1)(0))

                   griglia.CurrentCell = griglia.Rows(1).Cells(0)
                   ' Button2 asks for confirmation and Rispondi clicks the first button, Yes, so
                   ' the row is removed from both the file and the grid.
                   timbrature.Button2.PerformClick()
                   Assert.Equal({"000001;08:00:00;12:00:00;13:00:00;17:30:00"}, File.ReadAllLines(giorno1))
                   Assert.Equal(3, griglia.Rows.Count)
                   Assert.Equal({"timbrature salvate correttamente", "un valore inserito non è nel formato valido",
                                 "Confermi la cancellazione della riga?", "timbrature cancellate correttamente"}, Messaggi)
               End Sub)
    End Sub

    ''' <summary>
    ''' Fills the edit boxes for one day of April 2014 and saves; the other stamp boxes are emptied
    ''' so that values from the current row are not saved with it.
    ''' </summary>
    Private Shared Sub Scrivi(ByVal timbrature As Form5, ByVal codice As String, ByVal giorno As String, ByVal entrata As String, ByVal uscita As String)
        timbrature.CodiceTextBox.Text = codice
        timbrature.GiornoTextBox.Text = giorno
        timbrature.MeseTextBox.Text = "04"
        timbrature.AnnoTextBox.Text = "2014"
        timbrature.Timbr_1TextBox.Text = entrata
        timbrature.Timbr_2TextBox.Text = uscita
        For Each casella As TextBox In {timbrature.Timbr_3TextBox, timbrature.Timbr_4TextBox, timbrature.Timbr_5TextBox, timbrature.Timbr_6TextBox,
                                        timbrature.Timbr_7TextBox, timbrature.Timbr_8TextBox, timbrature.Timbr_9TextBox, timbrature.Timbr_10TextBox}
            casella.Text = ""
        Next
        timbrature.Button3.PerformClick()
    End Sub

    <Fact>
    Public Sub TimbratureFileVuotoCodiceCortoOreEMinutiERiepilogo()
        Esegui(Sub()
                   Dim cartella As String = CartellaAprile()
                   ' Elenco.csv now has a blank line in the middle; the grid below must still list
                   ' Bianchi_Luca.
                   File.WriteAllText(Path.Combine(cartella, "Elenco.csv"), "000001;Rossi_Mario" & vbCrLf & vbCrLf & "000002;Bianchi_Luca" & vbCrLf)
                   Dim f As Form1 = AvviaAprile(cartella)
                   f.Button10.PerformClick()
                   Dim timbrature As Form5 = Global.RiepilogoPresenze.My.MyProject.Forms.Form5
                   timbrature.ComboBox1.Text = "2014"
                   timbrature.ComboBox2.Text = "04"
                   timbrature.ComboBox3.Text = "1"
                   timbrature.ComboBox4.Text = "2014"
                   ' Mese finale scritto senza zero.
                   timbrature.ComboBox5.Text = "4"
                   timbrature.ComboBox6.Text = "7"
                   timbrature.Button1.PerformClick()
                   Dim griglia As DataGridView = timbrature.DataGridView1
                   ' There are two rows each on the 1st and 2nd and one on the 7th, found even
                   ' with month 4 written without a zero.
                   Assert.Equal(5, griglia.Rows.Count)
                   Assert.Equal("Bianchi_Luca", griglia.Rows(1).Cells(1).Value)

                   ' Tolta l'unica riga del 7, il file resta vuoto: il report lo legge e si può riscrivere.
                   Dim giorno7 As String = Path.Combine(cartella, "2014-04", "7.csv")
                   griglia.CurrentCell = griglia.Rows(4).Cells(0)
                   timbrature.Button2.PerformClick()
                   ' Removing the last row leaves 7.csv in place with no text.
                   Assert.Equal("", File.ReadAllText(giorno7))
                   ' The Form1 report must read the empty day file without opening Form2.
                   f.creaCsv()
                   Assert.Null(Errore())
                   Scrivi(timbrature, "000001", "7", "08:00", "12:00")
                   ' Saving into the empty file writes a single line, with the stamps as typed.
                   Assert.Equal({"000001;08:00;12:00"}, File.ReadAllLines(giorno7))
                   ' Ore e minuti senza secondi danno il totale, nella griglia e nel report.
                   Assert.Equal("04:00:00", griglia.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(2).Value.ToString = "7").Cells(15).Value)
                   f.creaCsv()
                   Assert.Contains("000001;Rossi_Mario;7/04/2014;08:00;12:00;;;;;;;04:00:00", Report("201404.csv"))

                   ' Un codice corto non prende la riga di un codice che lo contiene; un codice sulla
                   ' seconda riga la sostituisce.
                   Dim giorno2 As String = Path.Combine(cartella, "2014-04", "2.csv")
                   Scrivi(timbrature, "2", "2", "09:00:00", "13:00:00")
                   Scrivi(timbrature, "000002", "2", "00:00:00", "06:00:00")
                   ' Code 2 gets a new line at the end instead of taking the line of 000002;
                   ' saving 000002 then replaces its line, 000002;00:00:00, in place.
                   Assert.Equal({"000001;08:07:00;12:10:00", "000002;00:00:00;06:00:00", "2;09:00:00;13:00:00"}, File.ReadAllLines(giorno2))

                   ' Il riepilogo di Form5.
                   File.Delete(Path.Combine(App, "Riepiloghi", "201404.csv"))
                   ' With the report deleted, Form5's creaCsv writes it again, starting with the
                   ' header.
                   timbrature.creaCsv()
                   Assert.Null(Errore())
                   Assert.StartsWith("CODICE;Nominativo;DATA;", Report("201404.csv")(0))
                   ' One confirmed deletion, then one save for each of the three Scrivi calls.
                   Assert.Equal({"Confermi la cancellazione della riga?", "timbrature cancellate correttamente", "timbrature salvate correttamente",
                                 "timbrature salvate correttamente", "timbrature salvate correttamente"}, Messaggi)
               End Sub)
    End Sub

    <Fact>
    Public Sub CostiCreaSalvaAggiornaEdElimina()
        Esegui(Sub()
                   Dim cartella As String = NuovaCartella()
                   Dim f As Form1 = Avvia(cartella)
                   f.Button12.PerformClick()
                   Dim costi As Form6 = Global.RiepilogoPresenze.My.MyProject.Forms.Form6
                   Dim db As String = Path.Combine(cartella, "db.s3db")
                   ' Form6 lists the database categories sorted.
                   Assert.Equal({"Impiegati", "Operai"}, costi.CategoriaTextBox.Items.Cast(Of Object).Select(Function(c) c.ToString).ToArray())
                   For Each costo As String In {"12", "15"}
                       costi.CategoriaTextBox.Text = "Operai"
                       costi.CostoTextBox.Text = costo
                       costi.Button4.PerformClick()
                   Next
                   Dim righe = GestioneDB.Seleziona("SELECT Categoria, Costo FROM Costi", db, "").Tables(0).Rows
                   ' Saving Operai twice updates its row: one row remains, with the second cost,
                   ' 15.
                   Assert.Equal(1, righe.Count)
                   Assert.Equal("15", righe(0)(1).ToString)
                   ' After saving, the category box is emptied.
                   Assert.Equal("", costi.CategoriaTextBox.Text)
                   costi.CategoriaTextBox.Text = "Operai"
                   ' Button5 deletes the row of the category typed in the box.
                   costi.Button5.PerformClick()
                   Assert.Equal(0, GestioneDB.Seleziona("SELECT * FROM Costi", db, "").Tables(0).Rows.Count)
                   ' Un salvataggio che non riesce non si dice riuscito.
                   GestioneDB.Aggiorna("DROP TABLE Costi", db, "")
                   Messaggi.Clear()
                   costi.CategoriaTextBox.Text = "Operai"
                   costi.CostoTextBox.Text = "12"
                   costi.Button4.PerformClick()
                   Assert.Empty(Messaggi)
                   ' The failure opens Form2 with the database error and shows no success message.
                   Assert.Contains("no such table", Errore())
                   ' Aggiorna2 must let the failure reach the caller as an exception.
                   Assert.ThrowsAny(Of Exception)(Sub() GestioneDB.Aggiorna2("DELETE FROM Costi", db, ""))
               End Sub)
    End Sub
End Class
