Imports System.Data.SQLite
Imports System.Reflection
Imports System.Threading

' I form sono istanze predefinite condivise: un test alla volta.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Aiuti dei test: ogni test gira su un thread STA nuovo, così le istanze predefinite dei form
''' (My.Forms) sono nuove; i messaggi e le finestre modali hanno risposta da un timer dello stesso
''' thread.
''' </summary>
Friend Module Aiuto
    Friend ReadOnly App As String = Application.StartupPath

    ''' <summary>Testi dei MsgBox mostrati durante il test, in ordine.</summary>
    Friend Messaggi As New List(Of String)

    ''' <summary>Risposta a una finestra modale del programma (non ai MsgBox), se il test la dà.</summary>
    Friend AlDialogo As Action(Of Form)

    ''' <summary>
    ''' Toglie dalla cartella del programma ciò che un test precedente può aver lasciato, poi esegue
    ''' il corpo del test su un thread STA nuovo.
    ''' </summary>
    Sub Esegui(ByVal corpo As Action)
        For Each cartella As String In {"GiorniPresenze", "Liste", "Riepiloghi"}
            If Directory.Exists(Path.Combine(App, cartella)) Then Directory.Delete(Path.Combine(App, cartella), True)
        Next
        Directory.CreateDirectory(Path.Combine(App, "Riepiloghi"))
        File.Delete(Path.Combine(App, "Protezione.txt"))
        File.Delete(Path.Combine(App, "Ordini.txt"))
        File.WriteAllText(Path.Combine(App, "sb.txt"), "")
        Messaggi.Clear()
        AlDialogo = Nothing
        inRisposta = False
        Dim errore As Exception = Nothing
        Dim filo As New Thread(Sub()
                                   Try
                                       Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                       AddHandler timer.Tick, AddressOf Rispondi
                                       timer.Start()
                                       corpo()
                                       timer.Stop()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                           f.Dispose()
                                       Next
                                   Catch ex As Exception
                                       errore = ex
                                   End Try
                               End Sub)
        filo.SetApartmentState(ApartmentState.STA)
        ' Un test che non termina non deve trattenere il processo dei test.
        filo.IsBackground = True
        filo.Start()
        If Not filo.Join(60000) Then Throw New TimeoutException("il test non è terminato")
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
    End Sub

    Private inRisposta As Boolean

    Private Sub Rispondi(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim campi As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Messaggi.Add(CStr(f.GetType().GetField("msgbox_text", campi).GetValue(f)))
                ' Il primo pulsante è OK, o Sì nelle domande.
                CType(f.GetType().GetField("buttons", campi).GetValue(f), Button())(0).PerformClick()
            ElseIf f.Modal AndAlso AlDialogo IsNot Nothing AndAlso Not inRisposta Then
                ' Fuori dal Tick, perché un MsgBox aperto dalla risposta abbia a sua volta risposta.
                inRisposta = True
                f.BeginInvoke(Sub()
                                  AlDialogo(f)
                                  inRisposta = False
                              End Sub)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Cartella dati con Elenco.csv di due dipendenti e db.s3db fatto da ELENCO.sql.
    ''' </summary>
    Function NuovaCartella() As String
        Dim cartella As String = Path.Combine(Path.GetTempPath(), "rp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cartella)
        File.WriteAllText(Path.Combine(cartella, "Elenco.csv"), "000001;Rossi_Mario" & vbCrLf & "000002;Bianchi_Luca" & vbCrLf)
        GestioneDB.Aggiorna(File.ReadAllText(Path.Combine(App, "ELENCO.sql")), Path.Combine(cartella, "db.s3db"), "")
        Inserisci(cartella, "000001", "Rossi_Mario", "", "D01", "Operai", "Turno A")
        Inserisci(cartella, "000002", "Bianchi_Luca", "", "D02", "Impiegati", "Turno B")
        Return cartella
    End Function

    ''' <summary>
    ''' Aprile 2014 (l'1 è martedì): turno spezzato e turno di notte l'1, una timbratura sola il 2,
    ''' secondi il 7 (lunedì); due commesse.
    ''' </summary>
    Function CartellaAprile() As String
        Dim cartella As String = NuovaCartella()
        Giorno(cartella, "2014-04", 1, "000001;08:00:00;12:00:00;13:00:00;17:00:00", "000002;22:00:00;06:00:00")
        Giorno(cartella, "2014-04", 2, "000001;08:07:00;12:10:00", "000002;00:00:00")
        Giorno(cartella, "2014-04", 7, "000001;08:00:15;12:00:55")
        Directory.CreateDirectory(Path.Combine(cartella, "Commesse"))
        File.WriteAllText(Path.Combine(cartella, "Commesse", "C1.csv"), "000001;01/04/2014;08:00:00;10:00:00" & vbCrLf & "000002;01/04/2014;22:00:00;23:00:00" & vbCrLf)
        File.WriteAllText(Path.Combine(cartella, "Commesse", "C2.csv"), "000001;02/04/2014;08:07:00;12:10:00" & vbCrLf)
        Return cartella
    End Function

    ''' <summary>
    ''' Record criptati di Riepilogo.txt (4 caratteri, codice, giorno, mese, anno, hhmm, stato 0 entrata o
    ''' 1 uscita): le timbrature di 000001 l'1 e il 2 aprile 2014, il turno di notte di 000002 dalle 22
    ''' dell'1 alle 6 del 2 e una timbratura di maggio; la commessa C1.
    ''' </summary>
    Function CartellaCriptata() As String
        Dim cartella As String = NuovaCartella()
        Dim record() As String = {"0000010104201408000", "0000010104201412001", "0000010104201413000", "0000010104201417001",
                                  "0000020104201422000", "0000020204201406001", "0000010204201408070", "0000010204201412101",
                                  "0000010105201408000"}
        File.WriteAllLines(Path.Combine(cartella, "Riepilogo.txt"), record.Select(Function(r) Module1.RijndaelSimple.Encrypt("TERM" & r, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)))
        Directory.CreateDirectory(Path.Combine(cartella, "Commesse"))
        File.WriteAllText(Path.Combine(cartella, "Commesse", "C1.csv"), "000001;01/04/2014;08:00:00;10:00:00" & vbCrLf)
        Return cartella
    End Function

    Sub Inserisci(ByVal cartella As String, ByVal ParamArray valori() As String)
        Using connessione As New SQLiteConnection("Data Source=" & Path.Combine(cartella, "db.s3db"))
            connessione.Open()
            Dim comando As New SQLiteCommand("INSERT INTO ELENCO VALUES (@a, @b, @c, @d, @e, @f)", connessione)
            For i As Integer = 0 To 5
                comando.Parameters.AddWithValue("@" & ChrW(AscW("a"c) + i), valori(i))
            Next
            comando.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Scrive il file di un giorno, una riga "CODICE;hh:mm:ss;..." per dipendente.</summary>
    Sub Giorno(ByVal cartella As String, ByVal mese As String, ByVal giorno As Integer, ByVal ParamArray righe() As String)
        Directory.CreateDirectory(Path.Combine(cartella, mese))
        File.WriteAllText(Path.Combine(cartella, mese, giorno & ".csv"), String.Join(vbCrLf, righe) & vbCrLf)
    End Sub

    ''' <summary>
    ''' Avvia la finestra principale come fa il programma, sulla cartella salvata in Impostazioni.txt.
    ''' </summary>
    Function Avvia(ByVal cartella As String) As Form1
        File.WriteAllText(Path.Combine(App, "Impostazioni.txt"), cartella & vbCrLf)
        Dim principale As Form1 = Global.RiepilogoPresenze.My.MyProject.Forms.Form1
        principale.Show()
        Return principale
    End Function

    ''' <summary>Avvia e sceglie aprile 2014, tutti i dipendenti spuntati.</summary>
    Function AvviaAprile(ByVal cartella As String) As Form1
        Dim f As Form1 = Avvia(cartella)
        f.ComboBox1.Text = "2014"
        f.ComboBox2.Text = "04"
        For Each nodo As TreeNode In f.TreeView1.Nodes
            nodo.Checked = True
        Next
        Return f
    End Function

    Function Report(ByVal nome As String) As String()
        Return File.ReadAllLines(Path.Combine(App, "Riepiloghi", nome))
    End Function

    ''' <summary>Testo della finestra d'errore Form2, o Nothing se non è aperta.</summary>
    Function Errore() As String
        Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = "Form2" AndAlso x.Visible)
        If f Is Nothing Then Return Nothing
        Return CType(f, Form2).TextBox1.Text
    End Function
End Module
