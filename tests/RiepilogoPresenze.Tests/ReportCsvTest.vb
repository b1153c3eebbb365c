''' <summary>
''' "Crea Report in CSV" (creaCsv, la Sub dietro Button5) e l'errore in Form2.
''' </summary>
Public Class ReportCsvTest
    ''' <summary>
    ''' Covers the basic layout: two pairs in a day, four pairs in a day, a shift across midnight, a
    ''' day with no punches and an odd punch count.
    ''' </summary>
    <Fact>
    Public Sub ReportSempliceConTurnoDiNotteETimbraturaDispari()
        Esegui(Sub()
                   Dim cartella As String = CartellaAprile()
                   ' Quattro coppie d'entrata e uscita il 4, un'entrata senza uscita il 5.
                   Giorno(cartella, "2014-04", 4, "000001;08:00:00;09:00:00;10:00:00;11:00:00;12:00:00;13:00:00;14:00:00;15:00:00")
                   Giorno(cartella, "2014-04", 5, "000002;08:00:00")
                   Dim f As Form1 = AvviaAprile(cartella)
                   f.creaCsv()
                   Dim righe() As String = Report("201404.csv")
                   Assert.Equal("CODICE;Nominativo;DATA;ENTRATA1;USCITA1;ENTRATA2;USCITA2;ENTRATA3;USCITA3;ENTRATA4;USCITA4;TOT", righe(0))
                   ' Two pairs, 08:00–12:00 and 13:00–17:00, give 4h + 4h = 08:00:00 in TOT.
                   Assert.Equal("000001;Rossi_Mario;1/04/2014;08:00:00;12:00:00;13:00:00;17:00:00;;;;;08:00:00", righe(1))
                   ' 08:07 to 12:10 gives 04:03:00.
                   Assert.Contains("000001;Rossi_Mario;2/04/2014;08:07:00;12:10:00;;;;;;;04:03:00", righe)
                   ' A day with no punches shows Riposo in TOT instead of a duration.
                   Assert.Contains("000001;Rossi_Mario;3/04/2014;;;;;;;;;Riposo", righe)
                   Assert.Contains("000001;Rossi_Mario;4/04/2014;08:00:00;09:00:00;10:00:00;11:00:00;12:00:00;13:00:00;14:00:00;15:00:00;04:00:00", righe)
                   ' 22:00 to 06:00 crosses midnight and still totals eight hours.
                   Assert.Contains("000002;Bianchi_Luca;1/04/2014;22:00:00;06:00:00;;;;;;;08:00:00", righe)
                   Assert.Contains("000002;Bianchi_Luca;2/04/2014;00:00:00;;;;;;;;0", righe)
                   ' A lone entry leaves TOT as 0 rather than a duration.
                   Assert.Contains("000002;Bianchi_Luca;5/04/2014;08:00:00;;;;;;;;0", righe)
                   ' Thirty rows for 000002 means one row per April day, whether or not it has
                   ' punches.
                   Assert.Equal(30, righe.Count(Function(r) r.StartsWith("000002;")))
                   Assert.Null(Errore())
               End Sub)
    End Sub

    <Fact>
    Public Sub SoloGiorniConTimbratureTotaleSettimanaleEMensile()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   ' With these three boxes set, days without punches disappear, each row gains a
                   ' weekday tag and some rows a weekly total, and a month total row is added.
                   f.CheckBox1.Checked = True
                   f.CheckBox8.Checked = True
                   f.CheckBox4.Checked = True
                   f.creaCsv()
                   Dim righe() As String = Report("201404.csv")
                   ' Weekly total on the 2nd: 08:00 + 04:03 = 12:03:00. The 7th is a Monday and
                   ' starts a new week at 04:00:40. Month total: 08:00 + 04:03 + 04:00:40 =
                   ' 16:03:40.
                   Assert.Equal({"000001;Rossi_Mario;1/04/2014;08:00:00;12:00:00;13:00:00;17:00:00;;;;;08:00:00;#Mar",
                                 "000001;Rossi_Mario;2/04/2014;08:07:00;12:10:00;;;;;;;04:03:00;#Mer;12:03:00",
                                 "000001;Rossi_Mario;7/04/2014;08:00:15;12:00:55;;;;;;;04:00:40;#Lun;04:00:40",
                                 ";Totale mese;;;;;;;;;;16:03:40"}, righe.Skip(1).Take(4).ToArray())
                   Assert.DoesNotContain(righe, Function(r) r.Contains(";3/04/2014;"))
                   ' Un primo giorno con totale zero non azzera il totale del mese.
                   Giorno(f.TextBox1.Text, "2014-04", 3, "000001;08:00:00;08:00:00")
                   ' Starting from the 3rd, only the 3rd (zero) and the 7th (04:00:40) are
                   ' counted.
                   f.ComboBox3.Text = "3"
                   f.creaCsv()
                   Assert.Contains(";Totale mese;;;;;;;;;;04:00:40", Report("201404.csv"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MeseDi31GiorniConDueDipendentiInCsvEInExcel()
        Esegui(Sub()
                   Dim cartella As String = NuovaCartella()
                   For g As Integer = 1 To 31
                       Giorno(cartella, "2014-05", g, "000001;08:00:00;12:00:00", "000002;14:00:00;18:00:00")
                   Next
                   Dim f As Form1 = AvviaAprile(cartella)
                   ' May with 31 as the last day checks that the 31st is reported.
                   f.ComboBox2.Text = "05"
                   f.ComboBox4.Text = "31"
                   f.creaCsv()
                   Assert.Null(Errore())
                   Assert.Contains("000002;Bianchi_Luca;31/05/2014;14:00:00;18:00:00;;;;;;;04:00:00", Report("201405.csv"))
                   f.Button4.PerformClick()
                   Assert.Null(Errore())
                   ' The Button4 output separates fields with tabs instead of semicolons.
                   Assert.Contains(Report("201405.xls"), Function(r) r.StartsWith("000002" & vbTab & "Bianchi_Luca" & vbTab & "31/05/2014"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ArrotondamentiEOreEMinuti()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   ' The 15-minute step together with CheckBox2 gives 12:00 − 08:15 = 03:45:00.
                   f.ComboBox5.Text = "15"
                   f.CheckBox2.Checked = True
                   f.creaCsv()
                   ' Entrata 08:07 per eccesso a 08:15, uscita 12:10 per difetto a 12:00.
                   Assert.Contains("000001;Rossi_Mario;2/04/2014;08:07:00;12:10:00;;;;;;;03:45:00", Report("201404.csv"))
                   f.CheckBox6.Checked = True
                   f.creaCsv()
                   ' Il totale 04:03 per difetto al quarto d'ora.
                   Assert.Contains("000001;Rossi_Mario;2/04/2014;08:07:00;12:10:00;;;;;;;04:00:00", Report("201404.csv"))
                   f.CheckBox6.Checked = False
                   ' With CheckBox7 set, the 7th's punches 08:00:15 and 12:00:55 appear as
                   ' 08:00:00 and 12:00:00, and the total is 04:00:00.
                   f.CheckBox7.Checked = True
                   f.creaCsv()
                   Assert.Contains("000001;Rossi_Mario;7/04/2014;08:00:00;12:00:00;;;;;;;04:00:00", Report("201404.csv"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CostoGiornalieroDalCostoSalvatoInForm6()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   f.Button12.PerformClick()
                   Dim costi As Form6 = Global.RiepilogoPresenze.My.MyProject.Forms.Form6
                   costi.CategoriaTextBox.Text = "Operai"
                   costi.CostoTextBox.Text = "12"
                   ' Saves a cost of 12 for the category Operai through Form6.
                   costi.Button4.PerformClick()
                   f.CheckBox9.Checked = True
                   f.creaCsv()
                   Dim righe() As String = Report("201404.csv")
                   Assert.EndsWith(";TOT;COSTO;Categoria;Opzionale", righe(0))
                   ' The cost is 12 × 8 hours = 96. Bianchi_Luca's cost stays empty because no
                   ' cost was saved for Impiegati.
                   Assert.Contains("000001;Rossi_Mario;1/04/2014;08:00:00;12:00:00;13:00:00;17:00:00;;;;;08:00:00;96;Operai;Turno A", righe)
                   Assert.Contains("000002;Bianchi_Luca;1/04/2014;22:00:00;06:00:00;;;;;;;08:00:00;;Impiegati;Turno B", righe)
               End Sub)
    End Sub

    <Fact>
    Public Sub DatiCriptatiDannoLoStessoReportDeiFileGiornalieri()
        Esegui(Sub()
                   Dim giornaliera As String = NuovaCartella()
                   Giorno(giornaliera, "2014-04", 1, "000001;08:00:00;12:00:00;13:00:00;17:00:00", "000002;22:00:00;06:00:00")
                   Giorno(giornaliera, "2014-04", 2, "000001;08:07:00;12:10:00")
                   Dim f As Form1 = AvviaAprile(giornaliera)
                   f.creaCsv()
                   ' The report built from plain daily files becomes the expected output for the
                   ' encrypted run.
                   Dim atteso() As String = Report("201404.csv")

                   Dim criptata As String = CartellaCriptata()
                   ' The encrypted folder is written to Impostazioni.txt and put in TextBox1.
                   ' CheckBox3 switches the reading to that data, and every tree node is checked
                   ' so that all employees are included.
                   File.WriteAllText(Path.Combine(App, "Impostazioni.txt"), criptata & vbCrLf)
                   f.TextBox1.Text = criptata
                   f.CheckBox3.Checked = True
                   For Each nodo As TreeNode In f.TreeView1.Nodes
                       nodo.Checked = True
                   Next
                   f.creaCsv()
                   ' The encrypted source must yield identical rows, leave TextBox1 unchanged and
                   ' show no message.
                   Assert.Equal(atteso, Report("201404.csv"))
                   Assert.Equal(criptata, f.TextBox1.Text)
                   Assert.Empty(Messaggi)
               End Sub)
    End Sub

    <Fact>
    Public Sub ErroreMostratoInForm2()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   ' Without the Riepiloghi folder the report cannot be written, and the failure
                   ' must be shown through Form2 as text starting with "Errore :".
                   Directory.Delete(Path.Combine(App, "Riepiloghi"))
                   f.creaCsv()
                   Assert.StartsWith("Errore :", Errore())
               End Sub)
    End Sub
End Class
