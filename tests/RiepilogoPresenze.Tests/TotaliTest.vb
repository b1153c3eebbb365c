''' <summary>
''' "Crea Totali giornalieri ... commesse" (Button7) e "Aggrega totali giornalieri in
''' stile foglio presenze" (Button9).
''' </summary>
Public Class TotaliTest
    <Fact>
    Public Sub TotaliConLeOreDelleCommesse()
        Esegui(Sub()
                   Dim cartella As String = CartellaAprile()
                   Giorno(cartella, "2014-04", 4, "000001;08:00:00;09:00:00;10:00:00;11:00:00;12:00:00;13:00:00;14:00:00;15:00:00")
                   Dim f As Form1 = AvviaAprile(cartella)
                   f.CheckBox1.Checked = True
                   ' Button7 writes 201404Totali.csv with one daily total per row, followed by
                   ' Commessa/Tot_ore pairs.
                   f.Button7.PerformClick()
                   Dim righe() As String = Report("201404Totali.csv")
                   ' Anche la quarta coppia conta nel totale.
                   Assert.Contains("000001;Rossi_Mario;4/04/2014;04:00:00", righe)
                   Assert.Equal("CODICE;Nominativo;DATA;Totale;Commessa;Tot_ore;Commessa;Tot_ore;Commessa;Tot_ore;", righe(0))
                   ' The day total of 08:00:00 comes from the punches, while C1 receives only
                   ' 02:00:00, so the job hours are not taken from the punches themselves.
                   Assert.Contains("000001;Rossi_Mario;1/04/2014;08:00:00;C1;02:00:00", righe)
                   Assert.Contains("000001;Rossi_Mario;2/04/2014;04:03:00;C2;04:03:00", righe)
                   Assert.Contains("000002;Bianchi_Luca;1/04/2014;08:00:00;C1;01:00:00", righe)
               End Sub)
    End Sub

    <Fact>
    Public Sub TotaliConDatiCriptatiLeggonoLeCommesseDellaCartellaScelta()
        Esegui(Sub()
                   Dim cartella As String = CartellaCriptata()
                   Dim f As Form1 = AvviaAprile(cartella)
                   f.CheckBox1.Checked = True
                   f.CheckBox3.Checked = True
                   ' The job hours must come from the chosen encrypted folder, and TextBox1 must
                   ' keep that folder afterwards.
                   f.Button7.PerformClick()
                   Assert.Contains("000001;Rossi_Mario;1/04/2014;08:00:00;C1;02:00:00", Report("201404Totali.csv"))
                   Assert.Equal(cartella, f.TextBox1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FoglioPresenzeConUnaColonnaPerGiornoDelMese()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   f.CheckBox1.Checked = True
                   ' Button9 writes 201404TotMens.csv with one row per employee and one column per
                   ' day, thirty for April.
                   f.Button9.PerformClick()
                   Dim righe() As String = Report("201404TotMens.csv")
                   Assert.Equal("Nominativo;" & String.Concat(Enumerable.Range(1, 30).Select(Function(g) g & ";")), righe(0))
                   ' Days 3 to 6 have no punches and stay empty between the 2nd and the 7th.
                   Assert.Equal("Rossi_Mario;08:00:00;04:03:00;;;;;04:00:40;" & New String(";"c, 24), righe(1))
                   ' Con il totale settimanale ogni dipendente ha anche la riga "Tot. sett.".
                   f.CheckBox8.Checked = True
                   f.Button9.PerformClick()
                   righe = Report("201404TotMens.csv")
                   ' The weekly row puts 12:03:00 (08:00 + 04:03) under the 2nd, where the week's
                   ' last punched day falls, and 04:00:40 under the 7th.
                   Assert.Equal("Tot. sett.;;12:03:00;;;;;04:00:40;" & New String(";"c, 24), righe(3))
                   ' Il totale del mese va nell'ultima colonna.
                   f.CheckBox8.Checked = False
                   f.CheckBox4.Checked = True
                   f.Button9.PerformClick()
                   ' The month total, 08:00 + 04:03 + 04:00:40 = 16:03:40, follows the day
                   ' columns.
                   Assert.Equal("Rossi_Mario;08:00:00;04:03:00;;;;;04:00:40;" & New String(";"c, 23) & "16:03:40;", Report("201404TotMens.csv")(1))
               End Sub)
    End Sub
End Class
