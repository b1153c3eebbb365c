' Builds monthly attendance summaries from per-day stamp files and exports them as CSV files or as
' an Excel sheet. Each month has a folder of d.csv files whose lines read "code;time;time;...".
' The data folder is kept in Impostazioni.txt, and its Elenco.csv fills the tree view with one
' node per employee, each text starting with a six-character code, then " - " and the name. When
' CheckBox3 is set, recuperaCriptati first rebuilds the month's day files from the encrypted
' Riepilogo.txt by passing each record to esegui, working in a copy under the application folder;
' imposta then restores the configured folder. creaCsv writes the main summary, which Totalicsv
' and the Button9 grid read back, so it must run before them; calcola, trasforma, trasforma2 and
' ritrasforma do the summary time arithmetic in seconds.
Imports RiepilogoPresenze.Module1
Imports System
Imports System.IO
Imports System.Security.Cryptography


Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Every routine below reads its options straight from the controls, so results depend on the
''' current year (ComboBox1), month (ComboBox2), day range (ComboBox3 to ComboBox4), rounding step
''' (ComboBox5), folder (TextBox1) and check boxes at the moment of the call.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Status character of the record esegui handled just before the current one, whatever employee
    ''' it belonged to. recuperaCriptati clears it before each replay. esegui updates it only after
    ''' a record passes without an exception; a record whose employee lookup returns Nothing leaves
    ''' it unchanged, while one returning "niente" still updates it.
    ''' </summary>
    Dim causPrec As String = ""

    ''' <summary>
    ''' Key/value pairs read from Ordini.txt at load, row 0 holding the text before "=" and row 1
    ''' the text after it, in file order, with room for eleven pairs.
    ''' </summary>
    Dim ordini(1, 10) As String

    ''' <summary>
    ''' Weekday tags indexed 1 (Monday) to 7 (Sunday). Index 0 stays empty because creaCsv remaps
    ''' DayOfWeek's Sunday value 0 to 7 before the lookup.
    ''' </summary>
    Dim settimanali(7) As String

    ''' <summary>
    ''' Category of the employee last passed to calcolacosto. creaCsv reads it in the statement
    ''' right after each calcolacosto call, so the category it writes belongs to the cost just
    ''' computed; it is empty when the employee lookup failed.
    ''' </summary>
    Dim categor As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The chosen folder becomes the only line of Impostazioni.txt, which the load handler and
        ' imposta read back, and the employee tree is then reloaded from that folder's Elenco.csv.
        If FBD1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FBD1.SelectedPath
            Dim scrittura As New StreamWriter(Application.StartupPath & "\Impostazioni.txt")
            scrittura.WriteLine(TextBox1.Text)
            scrittura.Close()
            aggiornaElenco()
        End If
    End Sub

    Sub elencoincarichi()
        ComboBox7.Items.Clear()
        Dim cat As String = ""
        Dim ds As DataSet
        Dim i As Int16
        ' ORDER BY puts equal categories next to each other, so comparing each row with the
        ' previous value is enough to add every distinct category once. When the query gives no
        ' table or no result, the exception lands in the empty Catch and the list stays empty.
        ds = GestioneDB.Seleziona("Select Categoria from ELENCO WHERE Categoria <> '' order by Categoria", TextBox1.Text & "\db.s3db", "")
        Try
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If Not cat = ds.Tables(0).Rows(i).Item(0).ToString Then
                    cat = ds.Tables(0).Rows(i).Item(0).ToString
                    ComboBox7.Items.Add(cat)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim motivo As String

        Dim pw As String = ""
        Dim password_corretta As Boolean
        Try
            ' The registration key is the first line of sb.txt. If the file cannot be read, Form2
            ' shows the exception text, pw stays empty and still goes through the password check
            ' below like any other value.
            Dim leggipwd As New System.IO.StreamReader(Application.StartupPath & "\sb.txt")
            pw = leggipwd.ReadLine
            leggipwd.Close()
        Catch ex As Exception
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" & ex.ToString
        End Try

        ' A key equal to this fixed string, or one that Module1.controllaPassword accepts, makes
        ' Button13 (which opens Form8) visible and skips the registration window entirely.
        If pw = "MASTER_PASSWORD_PLACEHOLDER" Then
            Button13.Visible = True
        Else
            'se la password non è quella principale
            motivo = ""
            password_corretta = Module1.controllaPassword(pw)
            If password_corretta = True Then
                Button13.Visible = True
            Else
                ' The install age is the number of days from the creation date of the startup
                ' folder to today. Both sides are whole dates without time of day, so the count
                ' steps up at midnight rather than 24 hours after creation.
                Dim dt As DateTime = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime
                Dim datainst As Date = dt.Date
                Dim tempopassato As TimeSpan

                tempopassato = Now.Date.Subtract(datainst)
                ' After more than ten days a message shows the code that creaCodice derives from
                ' the folder's creation time, and motivo becomes "si", which later keeps Form9
                ' from opening.
                If tempopassato.TotalDays > 10 Then
                    'invitare a richiedere password

                    MsgBox("Per continuare ad utilizzare il software è necessario rivolgersi a Mario Rossi - info@presenze.example, comunicando il seguente codice: " & (Module1.creaCodice(My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime.ToString)))
                    motivo = "si"
                End If
                'apro form delle registrazioni
                Registr.Show()
                ' Registr opens for every copy whose key was not accepted. It receives the expiry
                ' flag, the elapsed days and the same code the message shows, so Button2 and this
                ' path fill it alike.
                Registr.TextBox4.Text = motivo
                Registr.TextBox1.Text = tempopassato.TotalDays.ToString
                Registr.TextBox2.Text = creaCodice(My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime.ToString)

            End If
        End If

        Dim rigaLetta As String
        Dim lettura As StreamReader
        ' Impostazioni.txt is opened without an existence check, so it has to be present at start.
        ' The saved folder wins; otherwise the first of three fixed GiorniPresenze folders that
        ' exists is used. With none of them present, TextBox1 keeps its design-time text and the
        ' tree is not loaded.
        lettura = New StreamReader(Application.StartupPath & "\Impostazioni.txt")
        rigaLetta = lettura.ReadLine
        If My.Computer.FileSystem.DirectoryExists(rigaLetta) Then
            TextBox1.Text = rigaLetta
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Rilevatore Virtuale\GiorniPresenze") Then
            TextBox1.Text = "C:\Rilevatore Virtuale\GiorniPresenze"
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Rilevatore Barcode\GiorniPresenze") Then
            TextBox1.Text = "C:\Rilevatore Barcode\GiorniPresenze"
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Marcatempo Smart\GiorniPresenze") Then
            TextBox1.Text = "C:\Marcatempo Smart\GiorniPresenze"
            aggiornaElenco()
        End If
        lettura.Close()
        ' The year box starts at the current year. The month box has no default here, so the day
        ' range is first set when the user picks a month and its change handler runs.
        ComboBox1.Text = Today.Year
        ' Each "key=value" line fills the next column of ordini. A line without "=" writes its key
        ' and then throws on valore(1), so the counter does not advance and the next line
        ' overwrites that slot. Past eleven pairs every assignment throws and is skipped. A
        ' present file also shows and checks CheckBox5, which selects the FacSimile3 layout in
        ' Button4.
        If File.Exists(Application.StartupPath & "\Ordini.txt") Then
            Dim leggiordini As New StreamReader(Application.StartupPath & "\Ordini.txt")
            Dim riga As String
            Dim contaelementi As Short
            Dim valore() As String
            contaelementi = 0
            Do
                riga = leggiordini.ReadLine()
                Try
                    valore = riga.Split("=")
                    ordini(0, contaelementi) = valore(0)
                    ordini(1, contaelementi) = valore(1)
                    contaelementi = contaelementi + 1
                Catch ex As Exception

                End Try
            Loop While Not leggiordini.EndOfStream
            leggiordini.Close()
            CheckBox5.Visible = True
            CheckBox5.Checked = True

        End If
        settimanali(1) = "#Lun"
        settimanali(2) = "#Mar"
        settimanali(3) = "#Mer"
        settimanali(4) = "#Gio"
        settimanali(5) = "#Ven"
        settimanali(6) = "#Sab"
        settimanali(7) = "#Dom"
        ' Categories are listed only after the folder is resolved, since the query reads db.s3db
        ' from TextBox1. Form9 then opens modally unless the install period has run out.
        elencoincarichi()
        If motivo <> "si" Then
            Form9.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Repeats the folder resolution of the load handler. Button4 and creaCsv call it after
    ''' recuperaCriptati has pointed TextBox1 at the copy under the application folder, so the
    ''' configured folder comes back. Reloading rebuilds the tree, so node check marks are lost
    ''' after each such export.
    ''' </summary>
    Sub imposta()
        Dim rigaLetta As String
        Dim lettura As StreamReader
        lettura = New StreamReader(Application.StartupPath & "\Impostazioni.txt")
        rigaLetta = lettura.ReadLine
        If My.Computer.FileSystem.DirectoryExists(rigaLetta) Then
            TextBox1.Text = rigaLetta
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Rilevatore Virtuale\GiorniPresenze") Then
            TextBox1.Text = "C:\Rilevatore Virtuale\GiorniPresenze"
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Rilevatore Barcode\GiorniPresenze") Then
            TextBox1.Text = "C:\Rilevatore Barcode\GiorniPresenze"
            aggiornaElenco()
        ElseIf My.Computer.FileSystem.DirectoryExists("C:\Marcatempo Smart\GiorniPresenze") Then
            TextBox1.Text = "C:\Marcatempo Smart\GiorniPresenze"
            aggiornaElenco()
        End If
        lettura.Close()
    End Sub
    ''' <summary>
    ''' Each non-empty line of Elenco.csv becomes one node, with ";" turned into " - ". A line
    ''' "A00001;Name" becomes "A00001 - Name", and the rest of the form reads the code back as the
    ''' first six characters and the name from index 9 (6 + 3 for " - "). Codes must therefore be
    ''' exactly six characters long, and any extra fields stay inside the name, joined by " - ".
    ''' </summary>
    Public Sub aggiornaElenco()
        TreeView1.Nodes.Clear()
        Dim file As String = TextBox1.Text & "\Elenco.csv"
        Dim riga As String

        If My.Computer.FileSystem.FileExists(TextBox1.Text & "\Elenco.csv") Then
            Dim leggielenco As New StreamReader(file)
            TreeView1.BeginUpdate()
            Do
                riga = leggielenco.ReadLine()
                If Not riga = "" Then
                    TreeView1.Nodes.Add(riga.Replace(";", " - "))
                End If
            Loop While Not leggielenco.EndOfStream
            leggielenco.Close()
            TreeView1.EndUpdate()
        Else
            MsgBox("Non è presente il file 'Elenco.csv' nella cartella 'GiorniPresenze' selezionata")
        End If
    End Sub

    ''' <summary>
    ''' Works as a toggle: if any node is unchecked, all of them get checked and the handler stops
    ''' there; only when every node was already checked are they all cleared.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer
        Dim bloccaseleziona As Boolean = False
        For i = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Checked = False Then
                TreeView1.Nodes(i).Checked = True
                bloccaseleziona = True
            End If
        Next
        If bloccaseleziona = True Then
            Exit Sub
        End If
        For i = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the selected month's day files from the encrypted stamp log. It works only on the
    ''' GiorniPresenze copy under the application folder and leaves TextBox1 pointing there, so
    ''' callers must call imposta afterwards to get the configured folder back.
    ''' </summary>
    Sub recuperaCriptati()
        causPrec = ""
        Dim giorno As String
        Dim ArrayRighe() As String
        Dim contatore As Short
        ' On first use, the chosen folder's Elenco.csv and Riepilogo.txt are copied into a
        ' GiorniPresenze folder under the application. Later runs reuse that copy as it is.
        If System.IO.Directory.Exists(Application.StartupPath & "\GiorniPresenze") Then
            'gia esiste 
        Else
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\GiorniPresenze")
            File.Copy(TextBox1.Text & "\Elenco.csv", Application.StartupPath & "\GiorniPresenze\Elenco.csv")
            File.Copy(TextBox1.Text & "\Riepilogo.txt", Application.StartupPath & "\GiorniPresenze\Riepilogo.txt")
        End If
        ' From here on TextBox1 names the copy, and esegui and elen find the day files and
        ' Elenco.csv through it.
        TextBox1.Text = Application.StartupPath & "\GiorniPresenze"
        Dim fileCriptati As String = TextBox1.Text & Path.DirectorySeparatorChar & "Riepilogo.txt"
        Dim mese As String
        Dim anno As String

        If File.Exists(fileCriptati) Then
            Dim leggiCriptati As New StreamReader(fileCriptati)
            ReDim ArrayRighe(0)
            contatore = 0
            Try
                ' The month folder, named from the year and month texts joined by "-", is deleted
                ' with all its files so the replay starts from nothing. A folder that does not
                ' exist makes Delete throw, which is ignored.
                Directory.Delete(TextBox1.Text & "\" & ComboBox1.Text & "-" & ComboBox2.Text, True)

            Catch ex As Exception

            End Try
            contatore = 0
            Do
                Dim cript As String
                Dim riga As String
                cript = leggiCriptati.ReadLine
                ' Blank lines are skipped. Every other line is decrypted through
                ' Module1.RijndaelSimple.Decrypt, and an exception from it is not caught in this
                ' method.
                If cript = "" Then

                Else
                    riga = Module1.RijndaelSimple.Decrypt(cript, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
                    ' The decrypted record holds the date as ddMMyyyy at positions 10–17 and a
                    ' five-character time and status at 18–22. riga2 keeps the first ten
                    ' characters and rewrites the date as yyyyMMdd; for day "05" and month "03",
                    ' positions 10–17 become the year followed by "0305". esegui expects exactly
                    ' this 23-character layout.
                    mese = riga.Substring(12, 2)
                    giorno = riga.Substring(10, 2)
                    anno = riga.Substring(14, 4)

                    Dim riga2 As String = riga.Substring(0, 10) & anno & mese & giorno & riga.Substring(18, 5)
                    ' ReDim Preserve adds one slot for each kept line. The array starts with a
                    ' single slot, so ArrayRighe(0) is Nothing only when no line was kept.
                    ReDim Preserve ArrayRighe(contatore)
                    ArrayRighe(contatore) = riga2
                    contatore = contatore + 1
                End If

            Loop While Not leggiCriptati.EndOfStream
            leggiCriptati.Close()
            Dim cMeseAppo As String
            ' Only records whose yyyyMM (positions 10–15) equals the year text followed by the
            ' month text are replayed, so the month box must hold two digits such as "03". Records
            ' reach esegui in file order, and its duplicate and overnight rules depend on that
            ' order.
            For contatore = 0 To UBound(ArrayRighe)
                cMeseAppo = ArrayRighe(contatore).Substring(10, 6)
                If cMeseAppo = ComboBox1.Text & ComboBox2.Text Then
                    esegui(ArrayRighe(contatore))

                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Finds the Elenco.csv line whose first field equals cod and returns that line's fields split
    ''' on ";", stopping at the first match. An absent code returns the two elements
    ''' "niente","niente". If the file cannot be opened or a read fails, for example on an empty
    ''' file where ReadLine gives Nothing, the result is Nothing.
    ''' </summary>
    Function elen(ByVal cod As String) As String()
        Dim ad As String()
        Try
            Dim file As String = TextBox1.Text
            Dim leggielenco As New StreamReader(file & Path.DirectorySeparatorChar & "Elenco.csv")
            Dim riga As String = ""

            Dim righetta() As String

            Dim trovato As Boolean

            Try
                Do
                    riga = leggielenco.ReadLine

                    righetta = riga.Split(";")

                    If righetta(0) = cod Then
                        trovato = True
                        Exit Do

                    End If
                Loop While Not leggielenco.EndOfStream
                leggielenco.Close()
                If trovato = True Then
                    ad = righetta
                Else
                    riga = "niente;niente"
                    righetta = riga.Split(";")
                    ad = righetta

                End If

            Catch ex As Exception

            End Try


        Catch ex As Exception

        End Try
        Return ad

    End Function
    ''' <summary>
    ''' Replays one rebuilt stamp record into the plain day files, folder\yyyy-MM\d.csv, with one
    ''' line per employee in the form "code;time;time;...".
    ''' </summary>
    Sub esegui(ByVal rigaBadge As String)

        Dim ccod As String
        Dim cAnno As String
        Dim cGiorno As String
        Dim cMese As String
        Dim cOra As String
        Dim cStato As String
        Dim cartella As String = TextBox1.Text
        Dim fileGiorno, fileGiornoPrec As String
        Dim data As Date
        Dim i As Integer
        Dim rigapass As Integer

        Try

            ' Record layout: positions 4–9 hold the employee code, 10–13 the year, 14–15 the
            ' month, 16–17 the day, 18–21 the time as hhmm and 22 the status. A shorter string
            ' throws, and the Catch below shows the exception.
            ccod = rigaBadge.Substring(4, 6)
            cAnno = rigaBadge.Substring(10, 4)
            cMese = rigaBadge.Substring(14, 2)
            cGiorno = rigaBadge.Substring(16, 2)
            cOra = rigaBadge.Substring(18, 4)
            cStato = rigaBadge.Substring(22, 1)
            ' The time is stored with the separator of the installed UI culture, "0830" becoming
            ' "08.30.00" or "08:30:00". ritrasforma makes the same test, and Ore2Double2 and
            ' trasforma accept either separator.
            If System.Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator = "." Then
                cOra = cOra.Substring(0, 2) & "." & cOra.Substring(2, 2) & ".00"
            Else
                cOra = cOra.Substring(0, 2) & ":" & cOra.Substring(2, 2) & ":00"
            End If
            ' CDate parses "dd/MM/yyyy" under the current culture, which must read day first. The
            ' file name uses data.Day without padding and the month text as given, so day "05" of
            ' month "03" goes to year-03\5.csv, the same name Button4 and creaCsv build from their
            ' day loops.
            data = CDate(cGiorno & "/" & cMese & "/" & cAnno)
            fileGiorno = cartella & Path.DirectorySeparatorChar & data.Year & "-" & cMese & Path.DirectorySeparatorChar & data.Day & ".csv"
            ' The previous day comes from date arithmetic, so it crosses month and year
            ' boundaries: day 1 of month 03 looks in the 02 folder at that month's last day. Its
            ' month is padded to two digits to match the folder names.
            Dim dataprecedente As Date = data.AddDays(-1)
            Dim mesePrec As String = dataprecedente.Month
            If mesePrec.Length = 1 Then
                mesePrec = "0" & mesePrec
            End If
            fileGiornoPrec = cartella & Path.DirectorySeparatorChar & dataprecedente.Year & "-" & mesePrec & Path.DirectorySeparatorChar & dataprecedente.Day & ".csv"
            'controllo che sia nell'elenco
            Dim ArrayRighe() As String = elen(ccod)
            Dim trovato As Boolean = False
            Dim giaessente As Boolean = False
            ' Only employees listed in Elenco.csv are written. Nothing from elen skips the record
            ' entirely and leaves causPrec as it was, while "niente" skips the writing but still
            ' updates causPrec at the end.
            If ArrayRighe Is Nothing Then
                GoTo fine
            End If
            If ArrayRighe(0) = "niente" Then

            Else
                ' Today's month folder is created on demand; the previous day's folder is only
                ' read and never created.
                If Not Directory.Exists(cartella & Path.DirectorySeparatorChar & data.Year & "-" & cMese) Then
                    System.IO.Directory.CreateDirectory(cartella & Path.DirectorySeparatorChar & data.Year & "-" & cMese)
                End If

                'apro il file precedente e controllo che l'ultima entrata sia entro il limite di minuti
                If File.Exists(fileGiornoPrec) = True Then
                    Dim arrayrighePrecedenti() As String
                    Dim rigaPrecedentelocale As String

                    ' Yesterday's file is read first so that an exit stamped after midnight can be
                    ' attached to the shift that began the day before, instead of opening a new
                    ' line today.
                    Dim leggiprecedente As New StreamReader(fileGiornoPrec)
                    Dim contenuto As String
                    contenuto = leggiprecedente.ReadToEnd
                    leggiprecedente.Close()

                    'cerco il primo termine del contenuto ponendolo pari a ccod
                    arrayrighePrecedenti = contenuto.Split(vbCrLf)
                    Dim numRiga As String
                    trovato = False
                    ' The loop stops at Length - 2 because the file text ends with a line break,
                    ' leaving a last piece with no ";" that Substring would reject. Only the text
                    ' before the first ";" is searched, and with Contains, so characters around
                    ' the code on that line do not prevent a match.
                    For i = 0 To arrayrighePrecedenti.Length - 2
                        rigaPrecedentelocale = arrayrighePrecedenti(i)
                        numRiga = rigaPrecedentelocale.Substring(0, rigaPrecedentelocale.IndexOf(";"))
                        If numRiga.Contains(ccod) Then
                            trovato = True
                            Exit For
                        End If
                    Next
                    If trovato = True Then

                        Dim ok As Boolean = False
                        Dim temp() As String
                        temp = rigaPrecedentelocale.Split(";")

                        For i = 1 To temp.Length - 1

                            Dim diff As Double
                            Dim minuti As Double
                            ' diff is in seconds and minuti converts it to minutes. A stamp within
                            ' one minute either side of any stamp already recorded yesterday is
                            ' treated as a duplicate and discarded.
                            diff = Ore2Double2(cOra) - Ore2Double2(temp(i))
                            minuti = diff / 60
                            If minuti <= 1 And minuti >= -1 Then 'vecchia versione =<<
                                ok = True
                                Exit For
                            End If
                        Next
                        ' A stamp within a minute of one of yesterday's (ok True) only blocks the
                        ' attach to yesterday. giaessente stays False, so the stamp is still
                        ' handled against today's file below.
                        If ok = True Then
                            rigapass = 0
                        Else
                            'existe come uscita
                            rigapass = i
                            ' Without a near match the loop ran to the end, so i equals
                            ' temp.Length, the field count, and temp(i - 1) is yesterday's last
                            ' stamp. A rigapass of 2, 4 or 6 therefore means one, three or five
                            ' stamps, that is, an entry still open.
                            Dim secondi As Double

                            secondi = Ore2Double2(cOra) - Ore2Double2(temp(i - 1))
                            ' ore is the gap in hours plus one day, rounded by the Short
                            ' conversion. With yesterday's last stamp at 22:00:00 and this one at
                            ' 06:00:00, (21600 - 79200) / 3600 = -16, so ore = 8, under the
                            ' 20-hour limit.
                            Dim ore As Short = (secondi / 3600)
                            ore = ore + 24

                            ' The stamp is added to yesterday's line only when that line has an
                            ' open entry, this record's status is "1", the record handled just
                            ' before had status "0", and the gap is under 20 hours. giaessente
                            ' then keeps the stamp out of today's file.
                            If (rigapass = 2 Or rigapass = 4 Or rigapass = 6) And cStato = "1" And causPrec = "0" And ore < 20 Then
                                'entrata 1 sta mettendo data dopo
                                contenuto = contenuto.Replace(rigaPrecedentelocale, rigaPrecedentelocale & ";" & cOra)
                                ' The whole previous-day file is rewritten from the edited text;
                                ' Replace swaps every occurrence of the old line text.
                                Dim scrive As New StreamWriter(fileGiornoPrec)
                                scrive.Write(contenuto)
                                scrive.Close()
                                giaessente = True
                            Else

                                rigapass = 0
                            End If
                        End If


                    End If

                End If

                ' A new day file starts with this employee's line, ended with CRLF like every line
                ' written here, which the Length - 2 bound in the searches relies on.
                If Not File.Exists(fileGiorno) And giaessente = False Then
                    Dim scrive As New StreamWriter(fileGiorno)
                    scrive.Write(ccod & ";" & cOra & vbCrLf)
                    scrive.Close()
                    rigapass = 1
                ElseIf giaessente = False Then
                    Dim leggi As New StreamReader(fileGiorno)
                    Dim contenuto As String
                    contenuto = leggi.ReadToEnd
                    'controlla se ha registrato un intervallo minore di un minuto
                    leggi.Close()
                    Dim arrayrigheFile() As String
                    arrayrigheFile = contenuto.Split(vbCrLf)
                    Dim numRiga As String
                    Dim rigaDaControllare As String
                    Dim trovato2 As Boolean = False

                    ' Same line search as for yesterday's file, with the same reason for stopping
                    ' at Length - 2.
                    For i = 0 To arrayrigheFile.Length - 2

                        rigaDaControllare = arrayrigheFile(i)
                        numRiga = rigaDaControllare.Substring(0, rigaDaControllare.IndexOf(";"))
                        If numRiga.Contains(ccod) Then
                            trovato2 = True
                            Exit For
                        End If

                    Next

                    If trovato2 = True Then
                        Dim diff As Double
                        Dim minuti As Double
                        Dim duplicata As Boolean = False
                        Dim temp() As String = rigaDaControllare.Split(";")
                        ' Any existing stamp that lies no more than a minute before the new one
                        ' makes it a duplicate: 08:00:00 against a new 08:00:45 gives 0.75 and
                        ' drops it, while 12:00:00 gives 240 and is appended. There is no lower
                        ' bound, so a time earlier than one already on the line is dropped too,
                        ' and records must arrive in time order for each employee and day.
                        For i = 1 To temp.Length - 1
                            diff = Ore2Double2(cOra) - Ore2Double2(temp(i))
                            minuti = diff / 60
                            If minuti <= 1 Then
                                duplicata = True
                                Exit For
                            End If
                        Next
                        If duplicata = True Then

                            rigapass = 0
                        Else
                            ' Appending rewrites the whole file with ";time" added to the
                            ' employee's line.
                            contenuto = contenuto.Replace(rigaDaControllare, rigaDaControllare & ";" & cOra)
                            Dim riscrive As New StreamWriter(fileGiorno)
                            riscrive.Write(contenuto)
                            riscrive.Close()
                            rigapass = i
                        End If

                    Else
                        ' An employee not yet in today's file gets a new line at the end, after
                        ' the text already read.
                        Dim scrive2 As New StreamWriter(fileGiorno)
                        scrive2.Write(contenuto & ccod & ";" & cOra & vbCrLf)
                        scrive2.Close()
                        rigapass = 1
                    End If

                End If
            End If
            ' This is the only place causPrec changes, so it reflects the last record that got
            ' here without an exception.
            causPrec = cStato
            ccod = ""
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
fine:
    End Sub

    ''' <summary>
    ''' Gives hours as a decimal from a Date's time of day: 08:30:00 becomes 8 + 30/60 = 8.5, and
    ''' the seconds add fractions of 1/3600.
    ''' </summary>
    Function Ore2Double(ByVal tempo As Date) As Double
        Dim durata As Double = Val(DatePart("h", tempo))
        durata = durata + Val(DatePart("n", tempo)) / 60
        durata = durata + Val(DatePart("s", tempo)) / 3600
        Return durata
    End Function

    ''' <summary>
    ''' Converts "hh:mm[:ss]" or "hh.mm[.ss]" to seconds, splitting on "." whenever one is present.
    ''' The function's own name is the accumulator, starting at 0, and the multiplier goes 3600, 60,
    ''' 1, so "22:00:00" gives 79200 and "08:30" gives 30600. Each part goes through CInt, so a
    ''' non-numeric part throws.
    ''' </summary>
    Function Ore2Double2(ByVal tempo As String) As Double
        Dim arrayora() As String
        If tempo.IndexOf(".") = -1 Then
            arrayora = tempo.Split(":")
        Else
            arrayora = tempo.Split(".")
        End If
        Dim app As Double = 3600
        For i = 0 To UBound(arrayora)
            Ore2Double2 = Ore2Double2 + CInt(arrayora(i)) * app
            app = app / 60
        Next
        Return Ore2Double2
    End Function

    ''' <summary>
    ''' Exports the selected period to Excel. Each failed check jumps to fine, which still restores
    ''' the folder when CheckBox3 is set. The export reads the day files into mat, copies a template
    ''' to Riepiloghi under the year and month texts as the name, and fills it through a visible
    ''' Excel instance.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try
            'SE ESISTE LE CARTELLA NON FA NULLA
            If My.Computer.FileSystem.DirectoryExists(TextBox1.Text) Then

            Else
                MsgBox("La cartella 'Giorni Presenze' selezionata non è corretta")
                GoTo fine
            End If
            If TreeView1.Nodes.Count = 0 Then
                MsgBox("Non sono presenti nominativi da selezionare")
                GoTo fine
            End If
            If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
                MsgBox("Selezionare anno e mese del periodo da riepilogare")
                GoTo fine
            End If
            Dim i As Integer
            Dim contcheck As Short = 0
            For i = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(i).Checked = True Then
                    contcheck = contcheck + 1
                End If
            Next
            If contcheck = 0 Then
                MsgBox("Selezionare almeno un nominativo")
                GoTo fine
            End If
            ' With CheckBox3 the day files are first rebuilt from the encrypted log, and TextBox1
            ' then names the copy until imposta runs at fine.
            If CheckBox3.Checked = True Then
                recuperaCriptati()
            End If

            Dim giorno As Short
            Dim contatore As Integer
            ' mat has room for 31 rows per listed employee plus one. Each row holds the day, the
            ' code and the text after the first ";" (all the stamps, ";"-separated). Rows never
            ' filled stay Nothing, and every later scan stops at the first such row.
            Dim mat(31 * TreeView1.Nodes.Count, 2) As String
            contatore = 0
            ' Day files are looked up as year-month\d.csv with d unpadded, matching the names
            ' esegui writes. Missing days are skipped, and an empty line ends the reading of a
            ' file.
            For giorno = CInt(ComboBox3.Text) To CInt(ComboBox4.Text)
                If My.Computer.FileSystem.FileExists(TextBox1.Text & "\" & ComboBox1.Text & "-" & ComboBox2.Text & "\" & giorno & ".csv") Then
                    Dim ff As String = TextBox1.Text & "\" & ComboBox1.Text & "-" & ComboBox2.Text & "\" & giorno & ".csv"
                    Dim leggi As New StreamReader(ff)
                    Dim riga As String
                    Do
                        riga = leggi.ReadLine
                        If riga = "" Then
                            Exit Do
                        End If
                        mat(contatore, 0) = giorno
                        mat(contatore, 1) = riga.Substring(0, riga.IndexOf(";"))
                        mat(contatore, 2) = riga.Substring(riga.IndexOf(";") + 1)
                        contatore = contatore + 1
                    Loop While Not leggi.EndOfStream

                    leggi.Close()

                End If
            Next giorno

            ' CheckBox5 picks FacSimile3.xls, with employee data in columns 3–9 and stamps from
            ' column 10. Otherwise Facsimile\FacSimile.xls is used, with code, name and date in
            ' columns 1–3 and stamps from column 4. An earlier workbook with the same name is
            ' overwritten.
            If CheckBox5.Checked = True Then
                My.Computer.FileSystem.CopyFile(Application.StartupPath & "\FacSimile3.xls", Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".xls", True)
            Else
                My.Computer.FileSystem.CopyFile(Application.StartupPath & "\Facsimile\FacSimile.xls", Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".xls", True)
            End If

            ' Excel is started late-bound and left open and visible, so the user sees rows appear.
            ' Only the workbook's active sheet is written.
            Dim objApp As Excel.Application = CreateObject("Excel.Application")
            objApp.Visible = True
            Dim objBook As Excel.Workbook = objApp.Workbooks.Open(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".xls")

            Dim objSheet As Excel.Worksheet = objBook.ActiveSheet

            Dim contatore2 As Int16
            Dim sommaAddenda As String
            Dim contatore3 As Int16
            Dim colonna As Int16
            Dim formula As String
            Dim addenda() As String
            Dim conta As Int16
            Dim maxlav As Int16

            'Inizio a scrivere
            contatore3 = 2

            Dim quantiCi As Boolean = CheckBox1.Checked
            'controllo per quante aggiunte devo andare
            maxlav = 0
            ' maxlav is the largest stamp count on any day for any employee in mat, rounded up to
            ' an even number below so every entry has an exit slot.
            For contatore2 = 0 To UBound(mat)
                If mat(contatore2, 0) = Nothing Then
                    Exit For
                End If
                sommaAddenda = mat(contatore2, 2)
                addenda = sommaAddenda.Split(";")
                conta = UBound(addenda)
                If maxlav < conta + 1 Then
                    maxlav = conta + 1
                End If
            Next
            'per ogni giorno 4 entrate
            Dim pari As String = OddOrEven(maxlav)
            If Not pari = "pari" Then
                maxlav = maxlav + 1
            End If
            ' For more than six stamps the total formula is built to match: with maxlav 8 it
            ' becomes =RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]+RC[-7]-RC[-8]. It is placed
            ' maxlav columns after the first stamp, so RC[-1] is the last exit and RC[-8] the
            ' first entry.
            formula = "=RC[-1]"
            For i = 2 To maxlav
                If OddOrEven(i) = "pari" Then
                    formula = formula & "-RC[-" & i & "]"
                Else
                    formula = formula & "+RC[-" & i & "]"
                End If
            Next

            'fine max lav
            Dim codice As String

            For i = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(i).Checked = True Then
                    ' CheckBox5 layout: the employee's db.s3db row gives field 3 for column 3 and
                    ' a name split on "_" into columns 4 and 5. Column 6 is always "RG", and the
                    ' six-character code is split into its first character (column 7) and the
                    ' other five (column 8), so "A12345" gives "A" and "12345". A name without
                    ' "_", or a code missing from the database, throws and ends the export.
                    If CheckBox5.Checked = True Then
                        'prendo il codice ed il nominativo dall'elenco
                        Dim codiceEditta(2) As String
                        Dim nominativo() As String
                        codiceEditta(0) = TreeView1.Nodes(i).Text.Substring(0, 6)
                        codiceEditta(2) = TreeView1.Nodes(i).Text.Substring(9)
                        Dim query As String = "SELECT * FROM Elenco WHERE Codice = '" & Replace(codiceEditta(0), "'", "''") & "'"
                        Dim ds As New DataSet

                        ds = GestioneDB.Seleziona(query, TextBox1.Text & "\db.s3db", "")
                        Dim codDitta As String
                        codDitta = ds.Tables(0).Rows(0).Item(3).ToString
                        nominativo = ds.Tables(0).Rows(0).Item(1).ToString.Split("_")
                        Dim impiegato As String = ""
                        codice = codiceEditta(0)
                        Dim maturazione As String = "RG"
                        Dim tipoMatricola As String = codice.Substring(0, 1)

                        ' Without CheckBox1 (quantiCi False) every day in the range gets a row,
                        ' header cells first and then any stamps. With it, rows exist only for
                        ' days that have stamps, and the header cells are written after the
                        ' stamps, just before the row counter moves.
                        For giorno = CInt(ComboBox3.Text) To CInt(ComboBox4.Text)
                            If Not quantiCi = True Then
                                objSheet.Cells(contatore3, 3).value = codDitta
                                objSheet.Cells(contatore3, 4).value = nominativo(0)
                                objSheet.Cells(contatore3, 5).value = nominativo(1)
                                objSheet.Cells(contatore3, 6).value = maturazione
                                objSheet.Cells(contatore3, 7).value = tipoMatricola
                                objSheet.Cells(contatore3, 8).value = codice.Substring(1, 5)
                                objSheet.Cells(contatore3, 9).value = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                            End If
                            For contatore2 = 0 To UBound(mat)
                                ' The empty row after the last entry converts to 0 through CInt,
                                ' which matches no day, and the Nothing check below then ends the
                                ' scan.
                                If CInt(mat(contatore2, 0)) = giorno And mat(contatore2, 1) = codiceEditta(0) Then
                                    If giorno = CInt(mat(contatore2, 0)) Then

                                        sommaAddenda = mat(contatore2, 2)
                                        addenda = sommaAddenda.Split(";")
                                        For colonna = 0 To UBound(addenda)
                                            objSheet.Cells(contatore3, 10 + colonna).value = addenda(colonna)
                                        Next
                                        'inserisco la formula per il giornaliero
                                        'Richiama la cella
                                        If maxlav <= 6 Then
                                            ' With up to six stamps the total goes in the fixed
                                            ' column after six stamp slots (16 here, 10 in the
                                            ' other layout) with the six-term formula. With more,
                                            ' the generated formula goes maxlav columns after the
                                            ' first stamp.
                                            objSheet.Cells(contatore3, 16).select()
                                            objApp.ActiveCell.FormulaR1C1 =
                                            "=RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]"
                                        Else
                                            objSheet.Cells(contatore3, 10 + maxlav).select()
                                            objApp.ActiveCell.FormulaR1C1 =
                                            formula
                                        End If
                                    End If
                                    If quantiCi = True Then
                                        objSheet.Cells(contatore3, 3).value = codDitta
                                        objSheet.Cells(contatore3, 4).value = nominativo(0)
                                        objSheet.Cells(contatore3, 5).value = nominativo(1)
                                        objSheet.Cells(contatore3, 6).value = maturazione
                                        objSheet.Cells(contatore3, 7).value = tipoMatricola
                                        objSheet.Cells(contatore3, 8).value = codice.Substring(1, 5)
                                        objSheet.Cells(contatore3, 9).value = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                                        contatore3 = contatore3 + 1
                                    End If
                                End If
                                If mat(contatore2, 0) = Nothing Then
                                    Exit For
                                End If
                            Next
                            ' In the every-day mode the row counter moves once per day after the
                            ' scan, whatever was found, so days without stamps keep their row.
                            If Not quantiCi = True Then
                                contatore3 = contatore3 + 1
                                If maxlav <= 6 Then
                                    If objSheet.Cells(contatore3, 16).value = "" Then
                                        objSheet.Cells(contatore3, 13).value = "Riposo"
                                    End If
                                Else
                                    If objSheet.Cells(contatore3, 10 + maxlav).value = "" Then
                                        objSheet.Cells(contatore3, 4 + maxlav).value = "Riposo"
                                    End If
                                End If
                            End If
                        Next


                    Else
                        Dim codiceEditta(2) As String
                        codiceEditta(0) = TreeView1.Nodes(i).Text.Substring(0, 6)
                        codiceEditta(2) = TreeView1.Nodes(i).Text.Substring(9)

                        For giorno = CInt(ComboBox3.Text) To CInt(ComboBox4.Text)

                            If Not quantiCi = True Then
                                objSheet.Cells(contatore3, 1).value = codiceEditta(0)
                                objSheet.Cells(contatore3, 2).value = codiceEditta(2)
                                objSheet.Cells(contatore3, 3).value = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                            End If

                            For contatore2 = 0 To UBound(mat)
                                If CInt(mat(contatore2, 0)) = giorno And mat(contatore2, 1) = codiceEditta(0) Then
                                    If giorno = CInt(mat(contatore2, 0)) Then
                                        sommaAddenda = mat(contatore2, 2)
                                        addenda = sommaAddenda.Split(";")
                                        For colonna = 0 To UBound(addenda)
                                            ' CheckBox7 drops the seconds of each stamp:
                                            ' "08:30:15" is written as "08:30:00", keeping
                                            ' whichever separator the stamp uses.
                                            If CheckBox7.Checked = True Then
                                                If Not addenda(colonna).IndexOf(".") = -1 Then
                                                    Dim ttt() As String = addenda(colonna).Split(".")
                                                    objSheet.Cells(contatore3, 4 + colonna).value = ttt(0) & "." & ttt(1) & ".00"

                                                Else
                                                    Dim ttt() As String = addenda(colonna).Split(":")
                                                    objSheet.Cells(contatore3, 4 + colonna).value = ttt(0) & ":" & ttt(1) & ":00"
                                                End If
                                            Else
                                                objSheet.Cells(contatore3, 4 + colonna).value = addenda(colonna)
                                            End If


                                        Next
                                        'inserisco la formula per il giornaliero
                                        'Richiama la cella
                                        If maxlav <= 6 Then
                                            objSheet.Cells(contatore3, 10).select()
                                            objApp.ActiveCell.FormulaR1C1 =
                                            "=RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]"
                                        Else
                                            objSheet.Cells(contatore3, 4 + maxlav).select()
                                            objApp.ActiveCell.FormulaR1C1 =
                                            formula
                                        End If

                                    End If
                                    If quantiCi = True Then
                                        objSheet.Cells(contatore3, 1).value = codiceEditta(0)
                                        objSheet.Cells(contatore3, 2).value = codiceEditta(2)
                                        objSheet.Cells(contatore3, 3).value = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                                        contatore3 = contatore3 + 1
                                    End If
                                End If
                                If mat(contatore2, 0) = Nothing Then
                                    Exit For
                                End If

                            Next
                            If Not quantiCi = True Then
                                contatore3 = contatore3 + 1
                                If maxlav <= 6 Then
                                    If objSheet.Cells(contatore3, 10).value = "" Then
                                        objSheet.Cells(contatore3, 10).value = "Riposo"
                                    End If
                                Else
                                    If objSheet.Cells(contatore3, 4 + maxlav).value = "" Then
                                        objSheet.Cells(contatore3, 4 + maxlav).value = "Riposo"
                                    End If
                                End If
                            End If
                        Next

                    End If
                End If
            Next

        Catch ex As Exception
            ' Any exception, from the files, the database lookups or Excel, stops the export and
            ' shows its full text in Form2. Rows already written stay in the open workbook.
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" & ex.ToString
        End Try
fine:
        ' fine is reached on every path, including the early checks and the error path, so a
        ' rebuild from the encrypted log is followed by restoring the configured folder.
        If CheckBox3.Checked = True Then
            imposta()
        End If

    End Sub

    ''' <summary>
    ''' Sets the range to the whole month. Counting down from 31, the first day that IsDate accepts
    ''' as day/month/year is the last day, such as 28 for month 02 in a non-leap year. The test
    ''' follows the culture's date order; when nothing from 31 to 28 parses, for example with the
    ''' year box empty, the end day falls back to 31.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'trovo giorni del mese per default ultimo giorno
        ComboBox3.Text = "1"
        For i = 31 To 0 Step -1
            If IsDate(i & "/" & ComboBox2.Text & "/" & ComboBox1.Text) Then
                ComboBox4.Text = i
                Exit For
            Else
                If i < 28 Then
                    ComboBox4.Text = "31"
                    Exit For
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives the same result as the month handler with the fallback tested before IsDate; Button9
    ''' repeats this rule, so all three should change together.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        'trovo giorni del mese per default ultimo giorno
        ComboBox3.Text = "1"
        For i = 31 To 0 Step -1
            If i < 28 Then
                ComboBox4.Text = "31"
                Exit For
            End If
            If IsDate(i & "/" & ComboBox2.Text & "/" & ComboBox1.Text) Then
                ComboBox4.Text = i
                Exit For
            End If

        Next
    End Sub

    ''' <summary>
    ''' Opens the registration window on demand with the days since the startup folder was created
    ''' and the code creaCodice derives from that creation time's text, the same values the load
    ''' handler fills in.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'registra programma
        Dim dt As DateTime = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime
        Dim datainst As Date = dt.Date
        Dim dataadesso As Date = Now.Date
        Dim tempopassato As TimeSpan

        tempopassato = dataadesso.Subtract(datainst)
        Registr.Show()
        Registr.TextBox1.Text = tempopassato.TotalDays.ToString
        Dim app As String
        app = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime.ToString
        Registr.TextBox2.Text = creaCodice(app)

    End Sub
    ''' <summary>
    ''' Writes the summary CSV in Riepiloghi, named after the year and month texts, which Totalicsv
    ''' and Button9 read back. It shares its checks and the loading of mat with Button4, then lays
    ''' every output row out in app, and finally turns each app row into a CSV line with totals,
    ''' costs and weekly sums as the check boxes request.
    ''' </summary>
    Sub creaCsv()
        Try
            If My.Computer.FileSystem.DirectoryExists(TextBox1.Text) Then

            Else
                MsgBox("La cartella 'Giorni Presenze' selezionata non è corretta")
                GoTo fine
            End If
            If TreeView1.Nodes.Count = 0 Then
                MsgBox("Non sono presenti nominativi da selezionare")
                GoTo fine
            End If
            If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
                MsgBox("Selezionare anno e mese del periodo da riepilogare")
                GoTo fine
            End If
            Dim i As Integer
            Dim contcheck As Short = 0
            For i = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(i).Checked = True Then
                    contcheck = contcheck + 1
                End If
            Next
            If contcheck = 0 Then
                MsgBox("Selezionare almeno un nominativo")
                GoTo fine
            End If
            If CheckBox3.Checked = True Then
                recuperaCriptati()
            End If
            Dim giorno As Short
            Dim contatore As Long
            Dim mat(31 * TreeView1.Nodes.Count, 2) As String
            contatore = 0
            For giorno = CInt(ComboBox3.Text) To CInt(ComboBox4.Text)
                If My.Computer.FileSystem.FileExists(TextBox1.Text & "\" & ComboBox1.Text & "-" & ComboBox2.Text & "\" & giorno & ".csv") Then
                    Dim ff As String = TextBox1.Text & "\" & ComboBox1.Text & "-" & ComboBox2.Text & "\" & giorno & ".csv"
                    Dim leggi As New StreamReader(ff)
                    Dim riga As String
                    Do
                        riga = leggi.ReadLine
                        ' An empty file, or a line without ";", ends reading that file.
                        If riga Is Nothing OrElse riga.IndexOf(";") = -1 Then
                            Exit Do
                        End If
                        mat(contatore, 0) = giorno
                        mat(contatore, 1) = riga.Substring(0, riga.IndexOf(";"))
                        mat(contatore, 2) = riga.Substring(riga.IndexOf(";") + 1)
                        contatore = contatore + 1
                    Loop While Not leggi.EndOfStream
                    leggi.Close()
                End If
            Next giorno

            'fino a qua, unica divergenza sta nel mandare in excel tutto in una riga

            Dim contatore2 As Int16
            Dim sommaAddenda As String
            Dim contatore3 As Int16
            ' app is indexed like the output: column 1 is the code, 2 the name, 3 the date, and 4
            ' onward the stamps. Rows start at 2. appOpzionale holds the Opzionale value for the same
            ' row.
            Dim app(10000, 20) As String
            Dim appOpzionale(10000) As String
            Dim contatore5 As Short = 2
            ' With CheckBox1 (quantiCi) rows are made only for days that have stamps. Without it
            ' every day in the range gets a row, left without stamps when nothing was recorded.
            Dim quantiCi As Boolean = CheckBox1.Checked
            Dim ultimoCodice As String = ""
            For a = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(a).Checked = True Then
                    Dim codiceEditta(2) As String
                    codiceEditta(0) = TreeView1.Nodes(a).Text.Substring(0, 6)
                    codiceEditta(2) = TreeView1.Nodes(a).Text.Substring(9)
                    Dim motivoAdditionale As String = ""
                    Dim ds As New DataSet
                    ' Opzionale comes from db.s3db by code. When the row or the database is
                    ' missing, the Catch leaves it empty and nothing goes into appOpzionale for
                    ' this employee.
                    ds = GestioneDB.Seleziona("Select Opzionale from ELENCO WHERE Codice = '" & Replace(codiceEditta(0), "'", "''") & "'", TextBox1.Text & "\db.s3db", "")
                    Try
                        motivoAdditionale = ds.Tables(0).Rows(0).Item(0).ToString
                    Catch ex As Exception

                    End Try

                    For giorno = CInt(ComboBox3.Text) To CInt(ComboBox4.Text)
                        If quantiCi = False Then

                            If Not codiceEditta(0) = "" Then
                                ' ultimoCodice ends up holding the code of the last selected employee,
                                ' which the write loop uses to detect the end.
                                ultimoCodice = codiceEditta(0)
                            End If
                            app(contatore5, 1) = codiceEditta(0)
                            app(contatore5, 2) = codiceEditta(2)
                            app(contatore5, 3) = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                            If Not motivoAdditionale = "" Then
                                appOpzionale(contatore5) = motivoAdditionale
                            End If
                        End If

                        For contatore2 = 0 To UBound(mat)
                            If CInt(mat(contatore2, 0)) = giorno And mat(contatore2, 1) = codiceEditta(0) Then
                                If giorno = CInt(mat(contatore2, 0)) Then
                                    sommaAddenda = mat(contatore2, 2)
                                    Dim timbrature() As String = sommaAddenda.Split(";")
                                    ' Stamp k of the day lands in column 4 + k. Columns stop at
                                    ' 20, so a day with more than 17 stamps throws and the whole
                                    ' export ends in the error form.
                                    For contatore3 = 0 To UBound(timbrature)
                                        If CheckBox7.Checked = True Then
                                            If Not timbrature(contatore3).IndexOf(".") = -1 Then
                                                Dim ttt() As String = timbrature(contatore3).Split(".")
                                                app(contatore5, 4 + contatore3) = ttt(0) & "." & ttt(1) & ".00"

                                            Else
                                                Dim ttt() As String = timbrature(contatore3).Split(":")
                                                app(contatore5, 4 + contatore3) = ttt(0) & ":" & ttt(1) & ":00"
                                            End If
                                        Else
                                            app(contatore5, 4 + contatore3) = timbrature(contatore3)
                                        End If


                                    Next
                                End If
                                If quantiCi = True Then
                                    app(contatore5, 1) = codiceEditta(0)
                                    app(contatore5, 2) = codiceEditta(2)
                                    app(contatore5, 3) = giorno & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                                    If Not motivoAdditionale = "" Then
                                        appOpzionale(contatore5) = motivoAdditionale
                                    End If
                                    contatore5 = contatore5 + 1
                                End If
                            End If
                            If mat(contatore2, 0) = Nothing Then
                                Exit For
                            End If

                        Next
                        If quantiCi = False Then
                            contatore5 = contatore5 + 1
                        End If

                    Next
                    ' With CheckBox4 a "Totale mese" marker row follows each employee whose last
                    ' row has a code; the write loop turns it into the month total.
                    If CheckBox4.Checked = True And Not app(contatore5 - 1, 1) = "" Then
                        app(contatore5, 2) = "Totale mese"
                        contatore5 = contatore5 + 1

                    End If

                End If
            Next
            'creo file  csv 
            Dim scriviFile As New StreamWriter(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".csv", False)

            ' The header names four entry/exit pairs and TOT; with CheckBox9 three more columns
            ' follow for cost, category and Opzionale.
            Dim rigaDaScrivere As String = "CODICE;Nominativo;DATA;ENTRATA1;USCITA1;ENTRATA2;USCITA2;ENTRATA3;USCITA3;ENTRATA4;USCITA4;TOT"
            If CheckBox9.Checked = True Then
                rigaDaScrivere = rigaDaScrivere & ";COSTO;Categoria;Opzionale"
            End If
            Dim tot As String
            scriviFile.WriteLine(rigaDaScrivere)
            Dim totMese As String = ""
            Dim sett As String = ""
            Dim lastcodice As String = ""
            Dim costo As String = ""
            ' Rows 0 and 1 of app are never filled. They and any other blank rows come out as a
            ' run of semicolons followed by "Riposo", one of the two strings the filter below
            ' leaves out.
            For contatore2 = 0 To UBound(app)
                rigaDaScrivere = ""
                Dim passato As Short = 0
                ' Columns 1–11 (code, name, date and eight stamp slots) are always written; after
                ' that the row stops before the first empty cell. So with up to eight stamps, TOT
                ' lands in the twelfth column, under its header.
                For contatore5 = 1 To 20
                    rigaDaScrivere = rigaDaScrivere & app(contatore2, contatore5) & ";"
                    passato = contatore5
                    If app(contatore2, contatore5) = "" And passato >= 11 Or passato = 11 And app(contatore2, 12) = "" Then
                        Exit For
                    End If
                Next
                tot = "0"
                'qui sotto decido se son stati riempiti 10 campi o meno o altro
                If app(contatore2, 2) = "Totale mese" Then
                    'usare totMese
                    If CheckBox9.Checked = True Then
                        ' The month-total row is costed at the rate of the employee on the row
                        ' above and also shows that employee's Opzionale. totMese is then cleared
                        ' for the next employee.
                        costo = calcolacosto(totMese, app(contatore2 - 1, 1))
                        rigaDaScrivere = ";Totale mese;;;;;;;;;;" & totMese & ";" & costo & ";" & categor & ";" & appOpzionale(contatore2 - 1)

                    Else
                        rigaDaScrivere = ";Totale mese;;;;;;;;;;" & totMese
                    End If

                    totMese = ""
                Else
                    ' passato is the number of fields written for the row, and each branch hands
                    ' the stamp columns from 4 onward to calcola.
                    If passato = 6 Then
                        tot = calcola(app(contatore2, 4), app(contatore2, 5), "", "", "", "", "", "")
                    ElseIf passato = 8 Then
                        tot = calcola(app(contatore2, 4), app(contatore2, 5), app(contatore2, 6), app(contatore2, 7), "", "", "", "")
                    ElseIf passato = 10 Then
                        tot = calcola(app(contatore2, 4), app(contatore2, 5), app(contatore2, 6), app(contatore2, 7), app(contatore2, 8), app(contatore2, 9), "", "")
                    ElseIf passato = 12 Then
                        tot = calcola(app(contatore2, 4), app(contatore2, 5), app(contatore2, 6), app(contatore2, 7), app(contatore2, 8), app(contatore2, 9), app(contatore2, 10), app(contatore2, 11))
                    Else
                        ' t uses app's column numbers, so calcola(t) takes even indexes 4–18 as
                        ' entries and odd 5–19 as exits. A row with 08:00:00 in column 4 and
                        ' 12:00:00 in column 5 gives 43200 - 28800 = 14400, "04:00:00". Slots past
                        ' passato stay Nothing and count as empty.
                        Dim t(20) As String
                        For i = 0 To passato
                            t(i) = app(contatore2, i)
                        Next
                        tot = calcola(t)
                    End If
                    ' A non-zero total is written, costed when CheckBox9 is set, and added to the
                    ' running month total through aggTotMese.
                    If Not tot = "0" Then

                        If CheckBox9.Checked = True Then
                            costo = calcolacosto(tot, app(contatore2, 1))
                            rigaDaScrivere = rigaDaScrivere & tot & ";" & costo & ";" & categor & ";" & appOpzionale(contatore2)

                        Else
                            rigaDaScrivere = rigaDaScrivere & tot

                        End If
                        totMese = aggTotMese(totMese, tot)
                        ' Weekly mode tags the row with its weekday from settimanali and adds the
                        ' day's total to sett. Sunday's DayOfWeek 0 becomes 7 so weeks run Monday
                        ' to Sunday. A date that will not parse throws before the tag, leaving
                        ' giornoSettimana 0 and sett unchanged.
                        If CheckBox8.Checked = True Then
                            Dim giornoSettimana As Short = 0
                            Dim dataint As Date
                            Try
                                dataint = CDate(app(contatore2, 3))
                                giornoSettimana = CInt(dataint.DayOfWeek)
                                If giornoSettimana = 0 Then
                                    giornoSettimana = 7

                                End If
                                rigaDaScrivere = rigaDaScrivere & ";" & settimanali(giornoSettimana)
                                sett = aggTotMese(sett, tot)
                            Catch ex As Exception

                            End Try

                            ' The week total is written after this row and cleared when the next
                            ' row starts a new week (its weekday is not later than this one), lies
                            ' seven or more days ahead, or belongs to another employee. Friday (5)
                            ' followed by Monday (1) writes the total; Monday followed by Tuesday
                            ' of the same employee keeps adding.
                            If Not sett = "" Then
                                Dim giornoSuccessivo As Short = 0
                                Dim dataSuccessiva As Date
                                Dim intervallo As TimeSpan
                                Try

                                    dataSuccessiva = CDate(app(contatore2 + 1, 3))
                                    giornoSuccessivo = CInt(dataSuccessiva.DayOfWeek)
                                    If giornoSuccessivo = 0 Then
                                        giornoSuccessivo = 7
                                    End If
                                Catch ex As Exception

                                End Try

                                ' If the next row's date does not parse, giornoSuccessivo stays 0,
                                ' so the week is flushed below.
                                intervallo = dataSuccessiva.Subtract(dataint)
                                If giornoSettimana >= giornoSuccessivo Then
                                    rigaDaScrivere = rigaDaScrivere & ";" & sett
                                    sett = ""
                                ElseIf intervallo.TotalDays >= 7 Then
                                    rigaDaScrivere = rigaDaScrivere & ";" & sett
                                    sett = ""
                                Else
                                    If Not app(contatore2 + 1, 1) = app(contatore2, 1) Then
                                        rigaDaScrivere = rigaDaScrivere & ";" & sett
                                        sett = ""

                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' calcola returns "0" for an odd number of stamps or none. Rows whose stamp
                        ' columns are all empty get "Riposo"; others get "0".
                        If Not rigaDaScrivere.IndexOf(";;;;;;;;;") = -1 Then
                            rigaDaScrivere = rigaDaScrivere & "Riposo"
                        Else
                            rigaDaScrivere = rigaDaScrivere & "0"
                        End If


                    End If
                End If

                'trova il primo punto e virgola
                Dim indice As Short = rigaDaScrivere.IndexOf(";")
                ' A row with a code starts with text, so its first ";" is past index 0 and it is
                ' always written. Rows starting with ";" are month totals and blank rows; a Totale
                ' mese row begins ";Totale mese", so IndexOf gives 1 and it passes.
                If Not indice = 0 Then
                    scriviFile.WriteLine(rigaDaScrivere)
                Else
                    If Not rigaDaScrivere.IndexOf("Totale mese") = 0 And Not rigaDaScrivere = ";;;;;;;;;;;0" And Not rigaDaScrivere = ";;;;;;;;;;;Riposo" Then
                        scriviFile.WriteLine(rigaDaScrivere)
                    End If


                End If
                ' The loop stops at an empty-code row that follows two rows whose code equals
                ' ultimoCodice. The check runs after writing, so a trailing Totale mese row is
                ' still output. The Catch absorbs the negative index on rows 0 and 1.
                Try
                    If app(contatore2, 1) = "" Then
                        If app(contatore2 - 1, 1) = ultimoCodice And app(contatore2 - 2, 1) = ultimoCodice Then
                            Exit For
                        End If
                    End If

                Catch ex As Exception

                End Try
            Next
            scriviFile.Close()
        Catch ex As Exception
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" & ex.ToString
        End Try
fine:
        If CheckBox3.Checked = True Then
            imposta()
        End If

    End Sub

    ''' <summary>
    ''' Cost of a duration for one employee. ore becomes seconds through trasforma; the category is
    ''' field 4 of the employee's Elenco row in db.s3db, and field 1 of the Costi row for that
    ''' category is the hourly rate. 08:00:00 at 12.5 gives 28800 × 12.5 / 3600 = 100. categor is
    ''' set before the rate lookup, so it holds the category even when no Costi row exists; a failed
    ''' lookup returns "".
    ''' </summary>
    Function calcolacosto(ByVal ore As String, ByVal codicelav As String) As String
        categor = ""
        Dim tot As Double
        tot = trasforma(ore)
        Dim file As String = TextBox1.Text
        Dim query As String = "SELECT * FROM [Elenco] WHERE Codice = '" & Replace(codicelav, "'", "''") & "'"
        Dim ds As DataSet

        ds = GestioneDB.Seleziona(query, file & "\db.s3db", "")
        Try
            categor = ds.Tables(0).Rows(0).Item(4).ToString()

            Dim queryCosti As String = "SELECT * FROM [Costi] WHERE Categoria = '" & Replace(ds.Tables(0).Rows(0).Item(4).ToString, "'", "''") & "'"

            Dim dsCosti As DataSet
            dsCosti = GestioneDB.Seleziona(queryCosti, file & "\db.s3db", "")

            tot = tot * (dsCosti.Tables(0).Rows(0).Item(1).ToString)
            tot = tot / 3600
            Return Math.Round(tot, 2)
        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Adds two hh:mm:ss durations for the running weekly and monthly totals. With either rounding
    ''' option, both operands are rounded down to the fraction again at each addition. Empty
    ''' operands are skipped, and so is a running total of "0". A zero sum returns "0" and a parse
    ''' error returns "".
    ''' </summary>
    Function aggTotMese(ByVal val1 As String, ByVal val2 As String) As String
        ' tempocont only counts operands here; unlike calcola, no parity rule applies, so two
        ' totals always add.
        Try
            If val1 = "0" Then val1 = ""
            Dim tempocont As Short = 0
            Dim tot As Integer = 0
            If CheckBox2.Checked = True And Not ComboBox5.Text = "" Then
                Dim minuti As Short = ComboBox5.Text

                If Not val1 = "" Then
                    tot = tot + trasforma2(val1, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not val2 = "" Then
                    tot = tot + trasforma2(val2, False, minuti)
                    tempocont = tempocont + 1
                End If
            ElseIf CheckBox6.Checked = True And Not ComboBox5.Text = "" Then
                Dim minuti As Short = ComboBox5.Text

                If Not val1 = "" Then
                    tot = tot + trasforma2(val1, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not val2 = "" Then
                    tot = tot + trasforma2(val2, False, minuti)
                    tempocont = tempocont + 1
                End If


            Else
                ' "07:30:00" + "08:15:00" gives 27000 + 29700 = 56700 seconds, returned as
                ' "15:45:00". Hours are not wrapped, so a month total can go past 24.
                If Not val1 = "" Then
                    tot = tot + trasforma(val1)
                    tempocont = tempocont + 1
                End If
                If Not val2 = "" Then
                    tot = tot + trasforma(val2)
                    tempocont = tempocont + 1
                End If
            End If
            If Not tot = Nothing Then
                Return ritrasforma(tot)
            Else
                Return "0"
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Writes a file in Riepiloghi named after the year and month texts plus "Totali.csv", built
    ''' from the summary creaCsv wrote, which must therefore exist. Each row's day total is
    ''' recomputed from its stamp columns, followed by a file name and total for each Commesse line
    ''' with the same employee and date. Commesse lines are read from every file in the Commesse
    ''' folder under TextBox1, each kept line prefixed with its file name minus ".csv".
    ''' </summary>
    Public Sub Totalicsv()

        Dim pathcommessa As String = TextBox1.Text & "\Commesse"

        Dim leggiTotali As New StreamReader(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".csv")

        Dim contresto As Integer = 0
        Dim app(10000, 13) As String

        Dim ricomposto(1) As String


        Dim nomefile As String
        Dim contatore As Short

        Dim rigaCommessa As String
        If My.Computer.FileSystem.DirectoryExists(pathcommessa) Then
            Dim ff() As String = Directory.GetFiles(pathcommessa)
            For contatore = 0 To UBound(ff)
                Dim cont As Integer = 0
                Dim leggi As New StreamReader(ff(contatore))
                nomefile = My.Computer.FileSystem.GetName(ff(contatore))
                nomefile = nomefile.Replace(".csv", "")
                Do
                    ' ricomposto is resized before every read, so unfilled slots stay Nothing.
                    ' When the matching loop below reaches one, Split throws and the Catch ends
                    ' that loop; filled slots come first, so every kept line is tried before that
                    ' happens.
                    ReDim Preserve ricomposto(contresto)
                    Dim posizione As Integer
                    rigaCommessa = leggi.ReadLine
                    If rigaCommessa Is Nothing Then Exit Do
                    ' A line is kept when it contains the month text, "/", and the year text
                    ' anywhere in it, such as "03/" followed by the year.
                    posizione = rigaCommessa.IndexOf(ComboBox2.Text & "/" & ComboBox1.Text)
                    If Not posizione = -1 Then
                        ricomposto(contresto) = nomefile & ";" & rigaCommessa
                        contresto = contresto + 1

                    End If
                Loop While Not leggi.EndOfStream
                leggi.Close()

            Next




        End If

        Dim scrive As New StreamWriter(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & "Totali.csv", False)
        Dim rigaDaScrivere As String = "CODICE;Nominativo;DATA;Totale;Commessa;Tot_ore;Commessa;Tot_ore;Commessa;Tot_ore;"
        scrive.WriteLine(rigaDaScrivere)
        Dim rigaLetta As String
        ' The first ReadLine skips the header. Each following line must have at least eleven
        ' fields so that temp(3) to temp(10) exist.
        rigaLetta = leggiTotali.ReadLine
        Do
            rigaDaScrivere = ""
            rigaLetta = leggiTotali.ReadLine
            Dim temp() As String = rigaLetta.Split(";")
            rigaDaScrivere = temp(0) & ";" & temp(1) & ";" & temp(2)
            Dim totGiorno As String
            'calcolo tot ore
            totGiorno = (calcola(temp(3), temp(4), temp(5), temp(6), temp(7), temp(8), temp(9), temp(10)))
            ' Columns 3–10 are the four entry/exit pairs, so the recomputed total follows the same
            ' rounding options as in creaCsv.
            rigaDaScrivere = rigaDaScrivere & ";" & totGiorno
            Try
                For i = 0 To UBound(ricomposto)
                    Dim campiCommessa() As String = ricomposto(i).Split(";")
                    ' A Commesse line matches on date through dateuguali and on the code in its
                    ' field 1, field 0 being the file name. Its stamps start at field 3, and only
                    ' 2, 4, 6 or 8 of them produce a total; other counts keep "0". Rows with an
                    ' empty date, such as Totale mese, make dateuguali throw, so they get no extra
                    ' columns.
                    If dateuguali(temp(2), campiCommessa(2)) = True And campiCommessa(1) = temp(0) Then
                        'inserisco
                        Dim totCommessa As String = "0"
                        'provo a vedere quali sono gli elementi piu significativi
                        If UBound(campiCommessa) = 4 Then
                            totCommessa = (calcola(campiCommessa(3), campiCommessa(4), "", "", "", "", "", ""))
                        ElseIf UBound(campiCommessa) = 6 Then
                            totCommessa = (calcola(campiCommessa(3), campiCommessa(4), campiCommessa(5), campiCommessa(6), "", "", "", ""))
                        ElseIf UBound(campiCommessa) = 8 Then
                            totCommessa = (calcola(campiCommessa(3), campiCommessa(4), campiCommessa(5), campiCommessa(6), campiCommessa(7), campiCommessa(8), "", ""))
                        ElseIf UBound(campiCommessa) = 10 Then
                            totCommessa = (calcola(campiCommessa(3), campiCommessa(4), campiCommessa(5), campiCommessa(6), campiCommessa(7), campiCommessa(8), campiCommessa(9), campiCommessa(10)))
                        End If
                        rigaDaScrivere = rigaDaScrivere & ";" & campiCommessa(0) & ";" & totCommessa
                    End If

                Next

            Catch ex As Exception

            End Try
            scrive.WriteLine(rigaDaScrivere)

            contresto = contresto + 1
        Loop While Not leggiTotali.EndOfStream
        scrive.Close()
        leggiTotali.Close()

    End Sub

    ''' <summary>
    ''' Compares two dates part by part after CInt, so "5/3/..." and "05/03/..." count as equal. The
    ''' separator is "/" when d1 contains one and "-" otherwise, and d2 is split the same way. Parts
    ''' are taken as day, month, year; a missing or non-numeric part throws to the caller.
    ''' </summary>
    Function dateuguali(ByVal d1 As String, ByVal d2 As String) As Boolean
        Dim anno1 As Short
        Dim anno2 As Short
        Dim mese1 As Short
        Dim mese2 As Short
        Dim giorno1 As Short
        Dim giorno2 As Short
        Dim tempo1() As String
        Dim tempo2() As String
        Dim separatore As String
        If Not d1.IndexOf("/") = -1 Then
            separatore = "/"
        Else
            separatore = "-"
        End If
        tempo1 = d1.Split(separatore)
        tempo2 = d2.Split(separatore)
        giorno1 = CInt(tempo1(0))
        giorno2 = CInt(tempo2(0))
        mese1 = CInt(tempo1(1))
        mese2 = CInt(tempo2(1))
        anno1 = CInt(tempo1(2))
        anno2 = CInt(tempo2(2))
        If giorno1 = giorno2 And mese1 = mese2 And anno1 = anno2 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns testo unchanged; the CDate attempt does not affect the result, and a failed parse is
    ''' swallowed.
    ''' </summary>
    Function arec(ByVal testo As String) As String
        'ha una data?
        Dim dataDaStampare As String

        dataDaStampare = testo
        Try
            Dim app As Date = CDate(testo)


        Catch ex As Exception

        End Try
        Return dataDaStampare
    End Function
    ''' <summary>
    ''' Worked time for up to four entry/exit pairs. Odd parameters are entries and are subtracted;
    ''' even ones are exits and are added; empty ones are skipped. Returns hh:mm:ss, "0" when the
    ''' number of stamps is odd or zero, or "" on any parse error.
    ''' </summary>
    Function calcola(ByVal t1 As String, ByVal t2 As String, ByVal t3 As String, ByVal t4 As String, ByVal t5 As String, ByVal t6 As String, ByVal t7 As String, ByVal t8 As String) As String
        Try
            Dim tempocont As Short = 0
            Dim tot As Integer = 0
            ' CheckBox2 rounds each stamp to the ComboBox5 step before summing, exits down and
            ' entries up. With a 15-minute step, an entry at 08:07:00 becomes 08:15:00 and an exit
            ' at 17:05:00 becomes 17:00:00, so 61200 - 29700 = 31500, "08:45:00".
            If CheckBox2.Checked = True And Not ComboBox5.Text = "" Then
                Dim minuti As Short = ComboBox5.Text
                If Not t2 = "" Then
                    tot = tot + trasforma2(t2, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t4 = "" Then
                    tot = tot + trasforma2(t4, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t6 = "" Then
                    tot = tot + trasforma2(t6, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t8 = "" Then
                    tot = tot + trasforma2(t8, False, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t1 = "" Then
                    tot = tot - trasforma2(t1, True, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t3 = "" Then
                    tot = tot - trasforma2(t3, True, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t5 = "" Then
                    tot = tot - trasforma2(t5, True, minuti)
                    tempocont = tempocont + 1
                End If
                If Not t7 = "" Then
                    tot = tot - trasforma2(t7, True, minuti)
                    tempocont = tempocont + 1
                End If
            Else


                If Not t2 = "" Then
                    tot = tot + trasforma(t2)
                    tempocont = tempocont + 1
                End If
                If Not t4 = "" Then
                    tot = tot + trasforma(t4)
                    tempocont = tempocont + 1
                End If
                If Not t6 = "" Then
                    tot = tot + trasforma(t6)
                    tempocont = tempocont + 1
                End If
                If Not t8 = "" Then
                    tot = tot + trasforma(t8)
                    tempocont = tempocont + 1
                End If
                If Not t1 = "" Then
                    tot = tot - trasforma(t1)
                    tempocont = tempocont + 1
                End If
                If Not t3 = "" Then
                    tot = tot - trasforma(t3)
                    tempocont = tempocont + 1
                End If
                If Not t5 = "" Then
                    tot = tot - trasforma(t5)
                    tempocont = tempocont + 1
                End If
                If Not t7 = "" Then
                    tot = tot - trasforma(t7)
                    tempocont = tempocont + 1
                End If
            End If
            ' CheckBox6 floors the total to the step instead: 29100 seconds (08:05:00) with 15
            ' minutes gives Floor(29100 / 900) = 32, times 900 = 28800, "08:00:00". This runs
            ' before the midnight correction below.
            If CheckBox6.Checked = True And Not ComboBox5.Text = "" Then

                'qui calcolo arrotondamento per difetto
                Dim minuti As Short = ComboBox5.Text
                Dim a As Double = (tot / (minuti * 60))
                a = Math.Floor(a)
                tot = a * minuti * 60
            End If
            ' A negative total means the shift crossed midnight, so one day is added. In 22:00:00
            ' and out 06:00:00 give 21600 - 79200 = -57600, plus 86400 = 28800 = 08:00:00. Only an
            ' even, non-zero number of stamps gives a time.
            If tot < 0 And OddOrEven(tempocont) = "pari" Then
                tot = tot + (24 * 60 * 60)
                Return ritrasforma(tot)
            ElseIf OddOrEven(tempocont) = "pari" And tempocont > 0 Then
                Return ritrasforma(tot)
            Else
                Return "0"
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Applies the rules of the eight-argument calcola to an array laid out like a creaCsv row:
    ''' even indexes 4–18 are entries and odd 5–19 exits, so ttt needs at least 20 elements. Empty
    ''' or Nothing slots are skipped, and the result is "0" for an odd or zero count.
    ''' </summary>
    Function calcola(ByVal ttt() As String) As String
        Try
            Dim tempocont As Short = 0
            Dim tot As Integer = 0
            If CheckBox2.Checked = True And Not ComboBox5.Text = "" Then
                Dim minuti As Short = ComboBox5.Text
                For ppi As Short = 5 To 19 Step 2
                    If Not ttt(ppi) = "" Then
                        tot = tot + trasforma2(ttt(ppi), False, minuti)
                        tempocont = tempocont + 1
                    End If

                Next
                For ppi As Short = 4 To 18 Step 2
                    If Not ttt(ppi) = "" Then
                        tot = tot - trasforma2(ttt(ppi), True, minuti)
                        tempocont = tempocont + 1
                    End If

                Next

            Else


                For ppi As Short = 5 To 19 Step 2
                    If Not ttt(ppi) = "" Then
                        tot = tot + trasforma(ttt(ppi))
                        tempocont = tempocont + 1
                    End If

                Next
                For ppi As Short = 4 To 18 Step 2
                    If Not ttt(ppi) = "" Then
                        tot = tot - trasforma(ttt(ppi))
                        tempocont = tempocont + 1
                    End If

                Next

            End If
            If CheckBox6.Checked = True And Not ComboBox5.Text = "" Then

                Dim minuti As Short = ComboBox5.Text
                Dim aa As Double = (tot / (minuti * 60))
                aa = Math.Floor(aa)
                tot = aa * minuti * 60
            End If
            If tot < 0 And OddOrEven(tempocont) = "pari" Then
                tot = tot + (24 * 60 * 60)
                Return ritrasforma(tot)
            ElseIf OddOrEven(tempocont) = "pari" And tempocont > 0 Then
                Return ritrasforma(tot)
            Else
                Return "0"
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Converts "hh:mm:ss" or "hh.mm.ss" to seconds; without the seconds field they count as 0.
    ''' Example: "08:30:15" gives 28800 + 1800 + 15 = 30615.
    ''' </summary>
    Function trasforma(ByVal ora As String) As Integer
        Dim situa As Integer
        Dim arrayora() As String
        If ora.IndexOf(":") = -1 Then
            arrayora = ora.Split(".")
        Else
            arrayora = ora.Split(":")
        End If
        situa = (arrayora(0) * 60 * 60)
        situa = situa + (arrayora(1) * 60)
        If UBound(arrayora) > 1 Then situa = situa + (arrayora(2))
        Return situa
    End Function
    ''' <summary>
    ''' Seconds of a time rounded to a step of minuti minutes, up when eccesso is True and down
    ''' otherwise. 08:07:00 is 29220 seconds; with 15 minutes, 29220 / 900 = 32.47, which goes up to
    ''' 33 (29700, 08:15:00) or down to 32 (28800, 08:00:00).
    ''' </summary>
    Function trasforma2(ByVal ora As String, ByVal eccesso As Boolean, ByVal minuti As Short) As Integer
        Dim situa As Double
        Dim arrayora() As String
        If ora.IndexOf(":") = -1 Then
            arrayora = ora.Split(".")
        Else
            arrayora = ora.Split(":")
        End If
        situa = (arrayora(0) * 60 * 60)
        situa = situa + (arrayora(1) * 60)
        If UBound(arrayora) > 1 Then situa = situa + (arrayora(2))
        If eccesso = True Then
            situa = situa / (minuti * 60)
            situa = Math.Ceiling(situa)
        Else
            situa = situa / (minuti * 60)
            situa = Math.Floor(situa)
        End If
        situa = situa * minuti * 60


        Return situa
    End Function
    ''' <summary>
    ''' Formats seconds as hh:mm:ss, padding each part to two digits and using "." instead when the
    ''' installed UI culture's time separator is ".". 56700 gives 15 hours, then 2700 gives 45
    ''' minutes, then 0 seconds: "15:45:00". Hours are not capped at 24.
    ''' </summary>
    Function ritrasforma(ByVal ora As Integer) As String
        Dim hh As String = Math.Truncate(ora / (60 * 60))
        ora = ora - (3600 * hh)
        Dim mm As String = Math.Truncate(ora / (60))
        ora = ora - (60 * mm)
        Dim ss As String = ora
        If ss.Length = 1 Then
            ss = "0" & ss
        End If
        If mm.Length = 1 Then
            mm = "0" & mm
        End If
        If hh.Length = 1 Then
            hh = "0" & hh
        End If
        If System.Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator = "." Then
            Return hh & "." & mm & "." & ss
        Else
            Return hh & ":" & mm & ":" & ss
        End If
    End Function

    ''' <summary>
    ''' Builds the summary CSV and opens it with the program registered for .csv files; a failure to
    ''' open it is ignored.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        creaCsv()
        MsgBox("Operazione Terminata")
        Try
            System.Diagnostics.Process.Start(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".csv")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Callers compare the result with the string "pari" (even). Any other value, including a
    ''' negative odd number, yields "dispari".
    ''' </summary>
    Function OddOrEven(ByVal TheNumber As Long) As String
        If TheNumber Mod 2 = 0 Then
            Return "pari"
        Else
            Return "dispari"
        End If
    End Function

    ''' <summary>
    ''' Looks a code up among the tree nodes using the same six-character code and index-9 name
    ''' split that aggiornaElenco sets up. The first match wins, and "" comes back when no node
    ''' matches.
    ''' </summary>
    Function trovaNome(ByVal codice As String) As String
        Dim nomeTrovato As String = ""
        For i = 0 To TreeView1.Nodes.Count - 1
            Dim codiceEditta(2) As String
            codiceEditta(0) = TreeView1.Nodes(i).Text.Substring(0, 6)
            codiceEditta(2) = TreeView1.Nodes(i).Text.Substring(9)
            If codiceEditta(0) = codice Then
                nomeTrovato = codiceEditta(2)
                Exit For
            End If
        Next
        Return nomeTrovato
    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Form3.Show()
    End Sub

    ''' <summary>
    ''' creaCsv must run before Totalicsv, which reads the CSV it writes; the totals file is then
    ''' opened with its registered program.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        creaCsv()
        Totalicsv()
        Try
            System.Diagnostics.Process.Start(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & "Totali.csv")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' All nodes are unchecked before Form7 opens modally.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'Ciclare e deselezioare tutto
        For i = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False
        Next
        Form7.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a file in Riepiloghi named after the year and month texts plus "TotMens.csv": a grid
    ''' with one row per employee, one column per day of the month and a final month-total column,
    ''' read from the CSV that creaCsv writes first.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        'creo una griglia
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
            MsgBox("Selezionare anno e mese")
            Exit Sub
        End If
        creaCsv()
        Dim leggiTotali As New StreamReader(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".csv")
        ' Same last-day rule as the month handler, falling back to 31.
        Dim contatorefino As Short = 31
        Dim finoaqgiorno As Short
        Do
            If IsDate(contatorefino & "/" & ComboBox2.Text & "/" & ComboBox1.Text) Then
                finoaqgiorno = contatorefino
                Exit Do
            End If
            contatorefino = contatorefino - 1
            If contatorefino < 28 Then
                finoaqgiorno = 31
                Exit Do
            End If
        Loop
        ' Column 0 holds the name, columns 1 to finoaqgiorno the day totals and finoaqgiorno + 1
        ' the month total. Row 0 is never used because conta goes up before the first write.
        Dim app(10000, finoaqgiorno + 1) As String
        Dim scrivi As New StreamWriter(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & "TotMens.csv", False)
        'scivo la prima riga
        Dim rigaDaScrivere As String = "Nominativo;"
        For i = 1 To finoaqgiorno
            rigaDaScrivere = rigaDaScrivere & i & ";"
        Next
        scrivi.WriteLine(rigaDaScrivere)
        Dim rigaLetta As String
        rigaLetta = leggiTotali.ReadLine
        Dim cont, conta As Short
        conta = 0
        cont = 0
        Dim lav As String = ""
        Dim settimanale As Boolean
        settimanale = False
        Dim ss() As String

        Do
            Dim ttt() As String

            rigaLetta = leggiTotali.ReadLine
            ' A "#" comes from the weekday tag of weekly mode, and once one is seen settimanale
            ' stays True for the rest of the file. ss(0) is the row up to the tag, ending in ";",
            ' and ss(1) is the tag, followed by the week total when one was written on that row.
            If Not rigaLetta.IndexOf("#") = -1 Then
                settimanale = True
                ss = rigaLetta.Split("#")
                ttt = ss(0).Split(";")

            Else
                ttt = rigaLetta.Split(";")
            End If
            ' Rows with no date are skipped, except Totale mese, whose last field becomes the
            ' month total on the current employee's row.
            If ttt(2) = "" And Not ttt(1) = "Totale mese" Then
            Else
                ' A new name opens a new output row, or two in weekly mode: the name row and a
                ' "Tot. sett." row beneath it. Grouping follows consecutive name text, not the
                ' code.
                If Not lav = ttt(1) Then
                    If ttt(1) = "Totale mese" Then
                        app(conta, finoaqgiorno + 1) = ttt(ttt.Length - 1)
                        GoTo salta
                    End If
                    If settimanale = True Then
                        conta = conta + 2
                        lav = ttt(1)
                        app(conta, 0) = ttt(1)
                        app(conta + 1, 0) = "Tot. sett."

                    Else
                        conta = conta + 1
                        lav = ttt(1)
                        app(conta, 0) = ttt(1)
                    End If
                End If
                ' The day number is the first part of the date. In weekly mode ss(0) ends with
                ' ";", so its last split element is empty and the day total is the one before it.
                ' A week total, present when ss(1) splits into the tag and one value, goes in the
                ' same day column of the "Tot. sett." row.
                Dim primoSplit() As String = ttt(2).Split("/")
                Dim numeroGiorno As Short = CInt(primoSplit(0))
                If settimanale = True Then
                    app(conta, numeroGiorno) = ttt(UBound(ttt) - 1)
                    Dim temp() As String = ss(1).Split(";")
                    If temp.Length = 2 Then
                        app(conta + 1, numeroGiorno) = (temp(1))
                    End If
                Else
                    app(conta, numeroGiorno) = ttt(UBound(ttt))
                End If
            End If
salta:
        Loop While Not leggiTotali.EndOfStream
        ' Rows 1 to conta + 1 are written so that the last employee's "Tot. sett." row is
        ' included; without weekly mode that extra row is empty.
        For i = 1 To conta + 1
            rigaDaScrivere = ""
            For u = 0 To finoaqgiorno + 1
                rigaDaScrivere = rigaDaScrivere & app(i, u) & ";"
            Next
            scrivi.WriteLine(rigaDaScrivere)
        Next
        scrivi.Close()
        leggiTotali.Close()
        Try
            System.Diagnostics.Process.Start(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & "TotMens.csv")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rounding each stamp (CheckBox2) and rounding the total (CheckBox6) exclude each other, so
    ''' calcola and aggTotMese apply at most one kind of rounding.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            CheckBox6.Checked = False
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            CheckBox2.Checked = False
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Form5.Show()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        'salvo la nuova cartella
        Dim scrivo As New StreamWriter(Application.StartupPath & "\Impostazioni.txt")
        scrivo.WriteLine(TextBox1.Text)
        scrivo.Close()
        MsgBox("Cartella salvata correttamente")

    End Sub

    ''' <summary>
    ''' Weekly totals (CheckBox8) can be chosen only while CheckBox1 is checked. Disabling CheckBox8
    ''' keeps its Checked state, which creaCsv still reads.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            CheckBox8.Enabled = True
        Else
            CheckBox8.Enabled = False
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Form6.Show()
    End Sub

    ''' <summary>
    ''' Weekly tags (CheckBox8) and cost columns (CheckBox9) both add fields after TOT, and
    ''' excluding each other keeps every row in one of the two layouts; Button9 reads the weekly one
    ''' from the end of each row.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            CheckBox9.Checked = False
        End If
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            CheckBox8.Checked = False
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Form8.Show()
    End Sub
End Class
