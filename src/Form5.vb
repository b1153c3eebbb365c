''' <summary>
''' Shows, edits and deletes daily attendance punches kept as CSV files under the folder in
''' Form1.TextBox1, and can also write a summary file for a period. Button1 checks the start and end
''' dates in the combo boxes and then calls elencone. elencone uses Elenco.csv to look up names,
''' walks every day file yyyy-mm\d.csv in the range, and binds one grid row per line, with its
''' punches and a worked-time total from calcola. Selecting a row copies its cells into same-named
''' text boxes through inserisciCampo. Button3 writes those punches back into the day file, Button2
''' removes the row's code from it, and both then reload the grid through elencone. The field
''' ultimariga carries the selected row index across that reload.
''' </summary>
Public Class Form5
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The start date is built as ComboBox3/ComboBox2/ComboBox1, the same day, month and year
        ' that elencone reads, so an impossible date stops here before any file is opened; IsDate
        ' parses it with the current culture.
        If IsDate(ComboBox3.Text & "/" & ComboBox2.Text & "/" & ComboBox1.Text) Then
        Else
            MsgBox("Data iniziale non valida")
            Exit Sub
        End If
        If IsDate(ComboBox6.Text & "/" & ComboBox5.Text & "/" & ComboBox4.Text) Then
        Else
            MsgBox("Data finale non valida")
            Exit Sub
        End If
        elencone()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid on every call, both from Button1 and after each save or delete, so
    ''' the grid always reflects the files on disk rather than earlier edits.
    ''' </summary>
    Public Sub elencone()
        Try

            Dim chiContare As Int16 = 0
            Dim chiCont As Int16 = 0
            ' Each slot holds one raw Elenco.csv line in the form "code;name"; a blank line leaves
            ' its slot Nothing.
            Dim ricercaElenco(0) As String
            Dim percorsoFile As String = Form1.TextBox1.Text & "\" & "Elenco.csv"
            If My.Computer.FileSystem.FileExists(Form1.TextBox1.Text & "\" & "Elenco.csv") Then
                Dim filetto As New IO.StreamReader(percorsoFile)
                Dim linea As String
                ' The body runs once before EndOfStream is tested, so an empty Elenco.csv still
                ' gives one slot; ReadLine's Nothing then equals "" in VB string comparison and
                ' the slot is left unset.
                Do
                    ReDim Preserve ricercaElenco(chiCont)
                    linea = filetto.ReadLine
                    If linea = "" Then
                    Else
                        ricercaElenco(chiCont) = linea
                    End If
                    chiCont += 1
                Loop Until filetto.EndOfStream
                filetto.Close()
            Else
                MsgBox("Non è presente il file 'Elenco.csv' nella cartella 'GiorniPresenze' selezionata")
                Exit Sub
            End If
            Dim nominativo As String = ""
            Dim ds As New Data.DataSet
            ds.DataSetName = "Elenco"
            ds.Tables.Add("Elenco")
            ' Sixteen columns in a fixed order: code, name, day, month, year, ten punches and the
            ' total. The row array below fills the same sixteen slots in the same order, and the
            ' header texts become the text-box names used by inserisciCampo.
            ds.Tables("Elenco").Columns.Add("Codice")
            ds.Tables("Elenco").Columns.Add("Nominativo")
            ds.Tables("Elenco").Columns.Add("Giorno")
            ds.Tables("Elenco").Columns.Add("Mese")
            ds.Tables("Elenco").Columns.Add("Anno")
            ds.Tables("Elenco").Columns.Add("Timbr_1")
            ds.Tables("Elenco").Columns.Add("Timbr_2")
            ds.Tables("Elenco").Columns.Add("Timbr_3")
            ds.Tables("Elenco").Columns.Add("Timbr_4")
            ds.Tables("Elenco").Columns.Add("Timbr_5")
            ds.Tables("Elenco").Columns.Add("Timbr_6")
            ds.Tables("Elenco").Columns.Add("Timbr_7")
            ds.Tables("Elenco").Columns.Add("Timbr_8")
            ds.Tables("Elenco").Columns.Add("Timbr_9")
            ds.Tables("Elenco").Columns.Add("Timbr_10")
            ds.Tables("Elenco").Columns.Add("Totale")
            Dim cambioPeriodo As Boolean = False
            Dim meseC As String = ComboBox2.Text
            Dim annoC As String = ComboBox1.Text
            ' giornoC is numeric so it can be incremented and compared, and day file names use it
            ' unpadded, as 5.csv. meseC keeps the combo text, which Form5_Load pads to two digits
            ' so it matches folders such as 2014-03.
            Dim giornoC As Int16 = ComboBox3.Text
            Do
                ' A day with no file is skipped. This includes days that don't exist in the
                ' calendar, such as 30 February, which the 31-day walk below still visits.
                percorsoFile = Form1.TextBox1.Text & "\" & annoC & "-" & meseC & "\" & giornoC & ".csv"
                If System.IO.File.Exists(percorsoFile) Then
                    Dim reader As New System.IO.StreamReader(percorsoFile)
                    Dim linea As String
                    linea = ""
                    ' Reading stops at an empty line, at the end of the file (where ReadLine gives
                    ' Nothing), at a line holding only a double quote, or at the first line
                    ' without ";".
                    Do
                        linea = reader.ReadLine
                        If linea = "" Or linea = Chr(34) Then
                            Exit Do
                        End If
                        Dim campi() As String = linea.Split(New Char() {";"})
                        ' Split leaves a single element only when the line had no ";", so the
                        ' IndexOf test on that element is then always -1 as well.
                        If ((campi.Length = 1) AndAlso campi(0).IndexOf(";") = -1) Then
                            Exit Do
                        End If
                        ' The first Elenco line with the same code supplies the name; with none it
                        ' stays empty.
                        nominativo = ""
                        ' This is a linear search over every Elenco line for each day line. A
                        ' blank slot splits to a single "" and never matches a non-empty code. A
                        ' matching Elenco line that has no ";" makes ricerca(1) throw, which ends
                        ' the whole load in the Catch below.
                        For chiContare = 0 To UBound(ricercaElenco)
                            Dim ricerca() As String = Split(ricercaElenco(chiContare), ";")
                            If ricerca(0) = campi(0) Then
                                nominativo = ricerca(1)
                                Exit For
                            End If
                        Next
                        ' Every field starts as "", so unused punch columns show empty, and
                        ' calcola treats an empty value as an absent punch.
                        Dim row(15) As String
                        row(0) = campi(0)
                        row(1) = nominativo
                        row(2) = giornoC
                        row(3) = meseC
                        row(4) = annoC
                        row(5) = ""
                        row(6) = ""
                        row(7) = ""
                        row(8) = ""
                        row(9) = ""
                        row(10) = ""
                        row(11) = ""
                        row(12) = ""
                        row(13) = ""
                        row(14) = ""
                        row(15) = ""
                        ' UBound(campi) is the number of punch fields after the code. The cap
                        ' of 11 keeps chiCont + 4 within row(15). An eleventh punch lands in
                        ' row(15) and is then replaced by the total.
                        Dim chiP As Int16 = UBound(campi)
                        If chiP > 11 Then
                            chiP = 11
                        End If
                        ' chiCont is reused here as the punch index. Example: "123;08:00;12:00"
                        ' gives three fields and chiP = 2, so row(5) = "08:00" and row(6) =
                        ' "12:00".
                        For chiCont = 1 To chiP
                            row(chiCont + 4) = campi(chiCont)

                        Next
                        Dim totaleGGStringa As String = "0"
                        ' calcola runs only when Form1.OddOrEven returns "pari" for the punch
                        ' count; otherwise the total stays "0". The ten punch columns are passed
                        ' in order, so t1, t3 and so on are entries and t2, t4 and so on are
                        ' exits.
                        If Form1.OddOrEven(UBound(campi)) = "pari" Then
                            totaleGGStringa = calcola(False, False, row(5), row(6), row(7), row(8), row(9), row(10), row(11), row(12), row(13), row(14))
                        Else
                            'dispari
                        End If
                        row(15) = totaleGGStringa
                        ds.Tables("Elenco").Rows.Add(row)
                    Loop Until reader.EndOfStream
                    reader.Close()
                End If
                giornoC = giornoC + 1
                ' The end test compares numbers, and also ends a start month later than the end
                ' month. The end day itself is included because the test runs after the increment.
                If CInt(annoC) * 12 + CInt(meseC) >= CInt(ComboBox4.Text) * 12 + CInt(ComboBox5.Text) Then
                    If giornoC > CInt(ComboBox6.Text) Then
                        cambioPeriodo = True
                    End If
                Else
                    ' Before the final month, every month is walked to day 31 and then rolls over
                    ' to day 1 of the next. meseC + 1 adds numerically, so "03" becomes 4 and is
                    ' padded back to "04", and "12" rolls to "01" with the year raised by one.
                    If giornoC > 31 Then
                        giornoC = 1
                        If meseC = "12" Then
                            meseC = "01"
                            annoC = CInt(annoC + 1)
                        Else
                            meseC = CInt(meseC + 1)
                            If meseC.Length = 1 Then
                                meseC = "0" & meseC
                            End If
                        End If
                    End If
                End If
            Loop Until cambioPeriodo

            ' Binding replaces the previous table. If the reloaded table still has at least
            ' ultimariga + 1 rows, the current cell goes back to the row edited by Button3.
            DataGridView1.DataSource = ds.Tables(0)
            DataGridView1.AutoResizeColumns()
            If ultimariga < DataGridView1.Rows.Count Then DataGridView1.CurrentCell = DataGridView1.Rows(ultimariga).Cells(0)
        Catch ex As Exception
            ' The full exception text is shown, for example for a non-numeric combo box or an
            ' unreadable file; a failure before binding leaves the grid with its previous data.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Joins hours, minutes and seconds in ritrasforma's output.
    ''' </summary>
    Private separatore As String = ":"

    ''' <summary>
    ''' Collects every day-file line in the selected period and writes a summary CSV named after the
    ''' start year and month, using the same day-by-day walk as elencone.
    ''' </summary>
    Public Sub creaCsv()
        Try


            If My.Computer.FileSystem.DirectoryExists(Form1.TextBox1.Text) Then
            Else
                MsgBox("La cartella 'Giorni Presenze' selezionata non è corretta")
                Exit Sub
            End If

            ' The day combos are not checked here; an empty ComboBox3 makes the Int16 conversion
            ' below throw, and the error ends up in the Catch.
            If ComboBox1.Text = "" Or ComboBox2.Text = "" Or ComboBox4.Text = "" Or ComboBox5.Text = "" Then
                MsgBox("Selezionare anno e mese del periodo da riepilogare")
                Exit Sub
            End If
            Dim chiCont As Int16 = 0
            Dim ricercaElenco(0) As String
            Dim filepercorso As String = Form1.TextBox1.Text & "\" & "Elenco.csv"
            If My.Computer.FileSystem.FileExists(Form1.TextBox1.Text & "\" & "Elenco.csv") Then
                Dim filetto1 As New IO.StreamReader(filepercorso)
                Dim linea1 As String
                Do
                    ReDim Preserve ricercaElenco(chiCont)
                    linea1 = filetto1.ReadLine
                    If linea1 = "" Then
                    Else
                        ' Each kept line has ";" replaced by " - ", so "code;name" becomes "code -
                        ' name".
                        ricercaElenco(chiCont) = linea1.Replace(";", " - ")
                    End If
                    chiCont += 1
                Loop Until filetto1.EndOfStream
                filetto1.Close()
            Else
                MsgBox("Non è presente il file 'Elenco.csv' nella cartella 'GiorniPresenze' selezionata")
                Exit Sub
            End If
            ' One row per day-file line: column 0 is the key year-month-day with an unpadded day,
            ' column 1 is the text before the first ";", and column 2 is the rest. The array holds
            ' at most 200001 rows; one more throws, and the error goes to Form2.
            Dim elencoMesi(200000, 2) As String
            Dim chiavep As Int32 = 0
            Dim flagTerminatoMese As Boolean = False
            Dim meseC As String = ComboBox2.Text
            Dim annoC As String = ComboBox1.Text
            Dim giornoC As Int16 = ComboBox3.Text
            Do
                If My.Computer.FileSystem.FileExists(Form1.TextBox1.Text & "\" & annoC & "-" & meseC & "\" & giornoC & ".csv") Then
                    Dim filetto As New IO.StreamReader(Form1.TextBox1.Text & "\" & annoC & "-" & meseC & "\" & giornoC & ".csv")
                    Dim linea As String
                    Do
                        linea = filetto.ReadLine
                        ' Reading a day file stops at the first line without ";", or at once on an
                        ' empty file.
                        If linea Is Nothing OrElse linea.IndexOf(";") = -1 Then
                            Exit Do
                        End If
                        ' Example: "123;08:00;12:00" read on day 5 of 2014-03 is stored as
                        ' ("2014-03-5", "123", "08:00;12:00").
                        elencoMesi(chiavep, 0) = annoC & "-" & meseC & "-" & giornoC
                        elencoMesi(chiavep, 1) = linea.Substring(0, linea.IndexOf(";"))
                        elencoMesi(chiavep, 2) = linea.Substring(linea.IndexOf(";") + 1)
                        chiavep += 1
                    Loop Until filetto.EndOfStream
                    filetto.Close()
                End If
                giornoC = giornoC + 1

                ' This end test and the month rollover below work exactly as in elencone.
                If CInt(annoC) * 12 + CInt(meseC) >= CInt(ComboBox4.Text) * 12 + CInt(ComboBox5.Text) Then
                    If giornoC > CInt(ComboBox6.Text) Then
                        flagTerminatoMese = True
                    End If
                Else
                    If giornoC > 31 Then
                        giornoC = 1
                        If meseC = "12" Then
                            meseC = "01"
                            annoC = CInt(annoC + 1)
                        Else
                            meseC = CInt(meseC + 1)
                            If meseC.Length = 1 Then
                                meseC = "0" & meseC
                            End If
                        End If
                    End If
                End If
            Loop Until flagTerminatoMese
            ' The entries read end at index letti, which stays empty.
            Dim letti As Int32 = chiavep
            ' Output rows start at index 2 (partegiorno). Column 1 takes nominativo(0), column 2
            ' takes nominativo(2), column 3 takes a day/month/year text, and punches start at
            ' column 4. Only columns 1 to 12 are written to the file.
            Dim riga(10000, 16) As String
            Dim partegiorno As Int16 = 2
            Dim nominativo(2) As String
            Dim sbloccaSostituzione As Boolean = True
            Dim sostituisci As Boolean = False
            For chiavep = 0 To letti
                ' The day is the last part of the date key, as in 2014-03-5.
                If elencoMesi(chiavep, 0) Like "*-" & chiCont And elencoMesi(chiavep, 1) = nominativo(0) Then
                    If elencoMesi(chiavep, 0) Like "*-" & chiCont Then
                        Dim timbrature() As String = elencoMesi(chiavep, 2).Split(";")
                        For j As Int16 = 0 To UBound(timbrature)

                            ' When sostituisci is set, each punch is rebuilt with its seconds
                            ' forced to 00 and keeps its "." or ":" form, so "08.30.45" becomes
                            ' "08.30.00".
                            If sostituisci Then
                                If timbrature(j).IndexOf(".") <> -1 Then
                                    Dim data() As String = timbrature(j).Split(".")
                                    riga(partegiorno, j + 4) = data(0) & "." & data(1) & ".00"
                                Else
                                    Dim data() As String = timbrature(j).Split(":")
                                    riga(partegiorno, j + 4) = data(0) & ":" & data(1) & ":00"
                                End If
                            Else
                                riga(partegiorno, j + 4) = timbrature(j)
                            End If
                        Next
                    End If
                    If sbloccaSostituzione Then
                        riga(partegiorno, 1) = nominativo(0)
                        riga(partegiorno, 2) = nominativo(2)
                        riga(partegiorno, 3) = chiCont & "/" & ComboBox2.Text & "/" & ComboBox1.Text
                        partegiorno = partegiorno + 1
                    End If
                End If
                ' The scan stops at the first entry with an empty key, which is index letti at the
                ' latest, and jumps to uscita.
                If elencoMesi(chiavep, 0) = "" Then
                    GoTo uscita
                End If
            Next
uscita:


            Dim primaVuota As Int16
            ' With start year "2014" and month "03", the file is Riepiloghi\201403.csv under the
            ' program's folder; False overwrites any earlier file. The Riepiloghi folder is not
            ' created here, so if it is missing the constructor throws and control goes to the
            ' Catch.
            Dim scriviFile As New IO.StreamWriter(Application.StartupPath & "\Riepiloghi\" & ComboBox1.Text & ComboBox2.Text & ".csv", False)
            Dim rigaDaScrivere As String = "CODICE;Nominativo;DATA;ENTRATA1;USCITA1;ENTRATA2;USCITA2;ENTRATA3;USCITA3;ENTRATA4;USCITA4;TOT"
            scriviFile.WriteLine(rigaDaScrivere)
            Dim totMese As String = ""
            Dim dataMese As String = ""

            ' Every one of the 10001 riga rows is visited. Columns 1 to 12 are joined, each
            ' followed by ";", and primaVuota records the first empty column, or 0 if none is
            ' empty.
            For chiavep = 0 To 10000
                rigaDaScrivere = ""
                primaVuota = 0
                For chiCont = 1 To 12
                    rigaDaScrivere = rigaDaScrivere & riga(chiavep, chiCont) & ";"
                    If riga(chiavep, chiCont) = "" And primaVuota = 0 Then
                        primaVuota = chiCont
                    End If
                Next
                Dim totaleGGStringa As String = "0"
                ' A row whose column 2 is "Totale mese" becomes a total line carrying the totMese
                ' value built up by Form1.aggTotMese. totMese is then cleared so the next block
                ' starts again.
                If riga(chiavep, 2) = "Totale mese" Then

                    rigaDaScrivere = ";Totale mese;;;;;;;;;;" & totMese
                    totMese = ""
                Else
                    If primaVuota = 6 Then
                    ElseIf primaVuota = 8 Then
                        GoTo arrTot
                    ElseIf primaVuota = 10 Then
arrTot:
                    ElseIf primaVuota = 12 Then
                    End If
                    ' A day total other than "0" is appended and added into totMese. Otherwise a
                    ' row with ten empty fields in a row gets "Riposo", and any other row gets
                    ' "0".
                    If totaleGGStringa = "0" = False Then
                        rigaDaScrivere = rigaDaScrivere & totaleGGStringa
                        totMese = Form1.aggTotMese(totMese, totaleGGStringa)
                    Else
                        If rigaDaScrivere.IndexOf(";;;;;;;;;;") <> -1 Then
                            rigaDaScrivere = rigaDaScrivere & "Riposo"
                        Else
                            rigaDaScrivere = rigaDaScrivere & "0"
                        End If
                    End If
                End If

                'scrivo la riga
                Dim posp As Int16 = rigaDaScrivere.IndexOf(";")
                ' A row whose first field is filled is always written. An unused riga row becomes
                ' twelve ";" followed by "Riposo", which the last test drops, so only rows that
                ' were filled reach the file.
                If posp <> 0 Then
                    scriviFile.WriteLine(rigaDaScrivere)
                ElseIf rigaDaScrivere.IndexOf("Totale mese") <> 0 And rigaDaScrivere <> ";;;;;;;;;;;0" And rigaDaScrivere <> ";;;;;;;;;;;;Riposo" Then
                    scriviFile.WriteLine(rigaDaScrivere)
                End If
            Next

            scriviFile.Close()
        Catch ex As Exception
            ' Errors are shown in Form2's text box rather than in a message box.
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" & ex.ToString
        End Try

    End Sub
    ''' <summary>
    ''' Computes worked time in seconds as the sum of the exits (t2, t4 … t10) minus the sum of the
    ''' entries (t1, t3 … t9). Example: t1 = "08:00", t2 = "12:30" gives 45000 − 28800 = 16200,
    ''' returned as "04:30:00". TotGg counts the non-empty punches.
    ''' </summary>
    Public Function calcola(ByVal arrTot As Boolean, ByVal arrotonda As Boolean, ByVal t1 As String, ByVal t2 As String, ByVal t3 As String, ByVal t4 As String _
                                                                              , ByVal t5 As String, ByVal t6 As String, ByVal t7 As String, ByVal t8 As String _
                                                                              , ByVal t9 As String, ByVal t10 As String) As String
        Try
            Dim TotGg As Int16 = 0
            Dim TotSec As Integer = 0

            ' The rounding step in minutes is read from ComboBox5.Text. Entries are rounded up and
            ' exits down, so rounding can only shorten the total. With 15, an entry at 08:07
            ' counts as 08:15 and an exit at 12:08 counts as 12:00, giving 03:45:00.
            If arrotonda And ComboBox5.Text <> "" Then
                Dim arr As Int16 = ComboBox5.Text
                If t2 <> "" Then
                    TotSec += trasforma2(t2, False, arr)
                    TotGg += 1
                End If
                If t4 <> "" Then
                    TotSec += trasforma2(t4, False, arr)
                    TotGg += 1
                End If
                If t6 <> "" Then
                    TotSec += trasforma2(t6, False, arr)
                    TotGg += 1
                End If
                If t8 <> "" Then
                    TotSec += trasforma2(t8, False, arr)
                    TotGg += 1
                End If
                If t10 <> "" Then
                    TotSec += trasforma2(t10, False, arr)
                    TotGg += 1
                End If
                If t1 <> "" Then
                    TotSec -= trasforma2(t1, True, arr)
                    TotGg += 1
                End If
                If t3 <> "" Then
                    TotSec -= trasforma2(t3, True, arr)
                    TotGg += 1
                End If
                If t5 <> "" Then
                    TotSec -= trasforma2(t5, True, arr)
                    TotGg += 1
                End If
                If t7 <> "" Then
                    TotSec -= trasforma2(t7, True, arr)
                    TotGg += 1
                End If
                If t9 <> "" Then
                    TotSec -= trasforma2(t9, True, arr)
                    TotGg += 1
                End If
            Else
                If t2 <> "" Then
                    TotSec += trasforma(t2)
                    TotGg += 1
                End If
                If t4 <> "" Then
                    TotSec += trasforma(t4)
                    TotGg += 1
                End If
                If t6 <> "" Then
                    TotSec += trasforma(t6)
                    TotGg += 1
                End If
                If t8 <> "" Then
                    TotSec += trasforma(t8)
                    TotGg += 1
                End If
                If t10 <> "" Then
                    TotSec += trasforma(t10)
                    TotGg += 1
                End If
                If t1 <> "" Then
                    TotSec -= trasforma(t1)
                    TotGg += 1
                End If
                If t3 <> "" Then
                    TotSec -= trasforma(t3)
                    TotGg += 1
                End If
                If t5 <> "" Then
                    TotSec -= trasforma(t5)
                    TotGg += 1
                End If
                If t7 <> "" Then
                    TotSec -= trasforma(t7)
                    TotGg += 1
                End If
                If t9 <> "" Then
                    TotSec -= trasforma(t9)
                    TotGg += 1
                End If
            End If

            If arrTot And ComboBox5.Text <> "" Then
                Dim arr As Int16 = ComboBox5.Text
                ' The whole total is floored to a multiple of arr minutes. With 15: 16500 / 900 =
                ' 18.33, floored to 18, so 18 * 900 = 16200, which is 04:30:00.
                Dim divisore As Double = TotSec / (arr * 60)
                divisore = Math.Floor(divisore)
                TotSec = divisore * arr * 60
            End If
            'ripulisco per trasformazioni consecutive
            If TotSec < 0 Then
                ' A negative total, as when the exit falls after midnight, gets one day added.
                ' Entry 22:00 and exit 06:00 give 21600 − 79200 = −57600, plus 86400 = 28800,
                ' returned as "08:00:00". This return skips the parity check below.
                TotSec = TotSec + 86400
                Return ritrasforma(TotSec)
            End If
            'SELEZIONA PARI O DISPARI GENERARE TOTALE GIORNALIERO
            If Form1.OddOrEven(TotGg) = "pari" Then
                ' The time is returned only when Form1.OddOrEven reports "pari" for the number of
                ' punches; any other count gives "0".
                Return ritrasforma(TotSec)
            Else
                Return "0"
            End If
        Catch ex As Exception
            ' Any failure gives "", for example a punch with no minutes part such as "8", where
            ' differenza(1) does not exist. elencone then shows "" as the total.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Accepts "." or ":" as separator; without the seconds field they count as 0. Example:
    ''' "08:30:15" = 8*3600 + 30*60 + 15 = 30615.
    ''' </summary>
    Public Function trasforma(ByVal ora As String) As Int32
        Dim differenza As String()
        If ora.IndexOf(":") = -1 Then
            differenza = ora.Split(".")
        Else
            differenza = ora.Split(":")
        End If
        Dim totale As Int32
        ' The string parts go through VB's implicit numeric conversion without any range check, so
        ' "25:70" gives 25*3600 + 70*60 = 94200.
        totale = differenza(0) * 60 * 60
        totale = totale + (differenza(1) * 60)
        If UBound(differenza) > 1 Then totale = totale + differenza(2)
        Return totale
    End Function
    ''' <summary>
    ''' Rounds a time to a step of minuti minutes: up (Ceiling) for entries, down (Floor) for exits.
    ''' Example with 15: 08:07:00 = 29220, and 29220 / 900 = 32.47, so ceiling gives 33 * 900 =
    ''' 08:15:00 and floor gives 08:00:00. The seconds may be missing, as in trasforma.
    ''' </summary>
    Public Function trasforma2(ByVal ora As String, ByVal eccesso As Boolean, ByVal minuti As Int16) As Int32
        Dim differenza As String()
        If ora.IndexOf(":") = -1 Then
            differenza = ora.Split(".")
        Else
            differenza = ora.Split(":")
        End If
        Dim totale As Double
        totale = differenza(0) * 60 * 60
        totale = totale + (differenza(1) * 60)
        If UBound(differenza) > 1 Then totale = totale + differenza(2)
        If eccesso Then
            totale = totale / (minuti * 60)
            totale = Math.Ceiling(totale)
        Else
            totale = totale / (minuti * 60)
            totale = Math.Floor(totale)
        End If
        totale = totale * minuti * 60
        Return totale
    End Function
    ''' <summary>
    ''' Splits a count of seconds into hours, minutes and seconds and pads each to two digits.
    ''' Example: 90061 gives 25 h, then 61 s left gives 1 min 1 s, so "25:01:01". Hours above 99
    ''' keep all their digits.
    ''' </summary>
    Public Function ritrasforma(ByVal ora As Int32) As String
        ' In VB, "/" divides as floating point, so Math.Truncate is what drops the fraction: 16200
        ' / 3600 = 4.5 gives "4".
        Dim totaleH As String = Math.Truncate(ora / (60 * 60))
        ora = ora - (3600 * CInt(totaleH))
        Dim totaleM As String = Math.Truncate(ora / 60)
        ora = ora - (60 * CInt(totaleM))
        Dim totaleS As String = ora
        If totaleS.Length = 1 Then
            totaleS = "0" & totaleS
        End If
        If totaleM.Length = 1 Then
            totaleM = "0" & totaleM
        End If
        If totaleH.Length = 1 Then
            totaleH = "0" & totaleH
        End If
        Return totaleH & separatore & totaleM & separatore & totaleS
    End Function

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        mostraRigaSelezionata()
    End Sub
    ''' <summary>
    ''' Copies each cell of the first selected row into the text box named after its column. Any
    ''' exception is swallowed, for example when no row is selected and SelectedRows(0) throws, so
    ''' the boxes simply keep their old text.
    ''' </summary>
    Public Sub mostraRigaSelezionata()
        Try


            For ri As Int16 = 0 To DataGridView1.ColumnCount - 1
                ' Header texts are the column names set in elencone, so the targets are
                ' CodiceTextBox, Timbr_1TextBox, TotaleTextBox and so on.
                inserisciCampo(DataGridView1.Columns(ri).HeaderText, DataGridView1.SelectedRows(0).Cells(ri).Value.ToString)
            Next

        Catch

        End Try
    End Sub
    Public Sub inserisciCampo(ByVal nome As String, ByVal testo As String)
        ' Only direct children of the form are searched, and the first control with the matching
        ' name receives the text.
        For Each c As Control In Me.Controls
            If TypeOf c Is TextBox And c.Name = nome & "TextBox" Then
                ' Punches are shown with the current UI culture's time separator. A text that
                ' already contains that separator is left as it is; otherwise the other separator
                ' is swapped in, so "08.30" becomes "08:30" when the separator is ":".
                Dim sepd As String = Globalization.CultureInfo.CurrentUICulture.DateTimeFormat.TimeSeparator
                If sepd = ":" Then
                    If testo.IndexOf(":") = -1 Then
                        testo = testo.Replace(".", ":")
                    End If
                Else
                    If testo.IndexOf(".") = -1 Then
                        testo = testo.Replace(":", ".")
                    End If
                End If
                c.Text = testo
                Exit Sub
            ElseIf TypeOf c Is MaskedTextBox And c.Name = nome & "TextBox" Then
                c.Text = testo
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Set by Button3 to the selected row index before saving, and read by elencone to put the
    ''' current cell back on that row after the reload.
    ''' </summary>
    Private ultimariga As Int16 = 0
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' SelectedRows(0) requires a selected row; the index is stored before the grid is rebuilt
        ' by elencone at the end.
        ultimariga = DataGridView1.SelectedRows(0).Index

        Dim Mese As String
        Dim Codice As String
        Dim a As String
        Dim Giorno As String

        ' Timbr_1 is required. Every filled box must pass IsDate and has "." turned into ":" when
        ' it has no ":". Empty boxes are skipped, so later punches move left: 08:00, empty, 12:00
        ' gives "08:00;12:00".
        If Timbr_1TextBox.Text <> "" Then
            If IsDate(Timbr_1TextBox.Text) Then
                If Timbr_1TextBox.Text.IndexOf(":") <> -1 Then
                    a = Timbr_1TextBox.Text
                Else
                    a = Timbr_1TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        Else
            MsgBox("Inserire almeno una timbratura")
            Exit Sub
        End If
        If Timbr_2TextBox.Text <> "" Then
            If IsDate(Timbr_2TextBox.Text) Then
                If Timbr_2TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_2TextBox.Text
                Else
                    a = a & ";" & Timbr_2TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_3TextBox.Text <> "" Then
            If IsDate(Timbr_3TextBox.Text) Then
                If Timbr_3TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_3TextBox.Text
                Else
                    a = a & ";" & Timbr_3TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_4TextBox.Text <> "" Then
            If IsDate(Timbr_4TextBox.Text) Then
                If Timbr_4TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_4TextBox.Text
                Else
                    a = a & ";" & Timbr_4TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_5TextBox.Text <> "" Then
            If IsDate(Timbr_5TextBox.Text) Then
                If Timbr_5TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_5TextBox.Text
                Else
                    a = a & ";" & Timbr_5TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_6TextBox.Text <> "" Then
            If IsDate(Timbr_6TextBox.Text) Then
                If Timbr_6TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_6TextBox.Text
                Else
                    a = a & ";" & Timbr_6TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_7TextBox.Text <> "" Then
            If IsDate(Timbr_7TextBox.Text) Then
                If Timbr_7TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_7TextBox.Text
                Else
                    a = a & ";" & Timbr_7TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_8TextBox.Text <> "" Then
            If IsDate(Timbr_8TextBox.Text) Then
                If Timbr_8TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_8TextBox.Text
                Else
                    a = a & ";" & Timbr_8TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_9TextBox.Text <> "" Then
            If IsDate(Timbr_9TextBox.Text) Then
                If Timbr_9TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_9TextBox.Text
                Else
                    a = a & ";" & Timbr_9TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        If Timbr_10TextBox.Text <> "" Then
            If IsDate(Timbr_10TextBox.Text) Then
                If Timbr_10TextBox.Text.IndexOf(":") <> -1 Then
                    a = a & ";" & Timbr_10TextBox.Text
                Else
                    a = a & ";" & Timbr_10TextBox.Text.Replace(".", ":")
                End If
            Else
                MsgBox("un valore inserito non è nel formato valido")
                Exit Sub
            End If
        End If
        Codice = CodiceTextBox.Text
        Giorno = GiornoTextBox.Text
        Dim cartella As String = Form1.TextBox1.Text
        Mese = MeseTextBox.Text
        ' The month is padded to match folder names such as 2014-03; Giorno stays unpadded, like
        ' the day file names elencone reads.
        If Mese.Length = 1 Then
            Mese = "0" & Mese
        End If
        Dim fileGiorno As String = cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese & IO.Path.DirectorySeparatorChar & Giorno & ".csv"
        Dim codGiornoEsiste As Boolean = False
        Dim codGiornoTimbr As String = ""
        Dim riscrittura As String = ""
        Dim riga As Integer
        Dim ch As Int16
        Dim fileScritto As Boolean = False
        Dim direzione As Integer
        Dim modificato As String
        Dim codiceCE As Boolean
        ' The month folder is created when missing so that the StreamWriter below can create the
        ' day file.
        If System.IO.Directory.Exists(cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese) Then
        Else
            System.IO.Directory.CreateDirectory(cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese)
        End If
        riscrittura = ""

        ' A missing day file is created with this one line, "code;punches".
        If System.IO.File.Exists(fileGiorno) = False Then
            Dim writer As New System.IO.StreamWriter(fileGiorno)
            writer.WriteLine(Codice & ";" & a)
            writer.Close()
            fileScritto = True
            riga = 1
        Else
            Dim reader As New System.IO.StreamReader(fileGiorno)
            Dim linea As String
            riscrittura = ""
            Do
                linea = reader.ReadLine
                ' Reading stops at the first line of one character or less, or at once on an empty
                ' file. Lines after it are not in riscrittura, so the rewrite below leaves them out.
                If Len(linea) <= 1 Then
                    Exit Do
                End If
                riscrittura = riscrittura & linea & vbCrLf
            Loop Until reader.EndOfStream
            reader.Close()
            ' Each kept line ended with CRLF, so the split leaves a final "" element, which the
            ' loop bound Length − 2 skips.
            Dim righe() As String = riscrittura.Split(New String() {vbCrLf}, StringSplitOptions.None)
            codGiornoEsiste = False

            For direzione = 0 To righe.Length - 2
                modificato = righe(direzione)
                ch = righe(direzione).Length()
                If ch <= 1 Then
                    MsgBox("E' presente un errore nel file di timbratura, contattare l'assistenza")
                    Exit Sub
                End If
                If righe(direzione).IndexOf(";") <> -1 Then
                    codGiornoTimbr = righe(direzione).Substring(0, righe(direzione).IndexOf(";"))
                    ' The first line whose code field is Codice is the one taken. Exit For
                    ' leaves direzione and modificato on it.
                    If codGiornoTimbr = Codice Then
                        codGiornoEsiste = True
                        Exit For
                    End If
                End If
            Next
            If codGiornoEsiste Then
                codiceCE = False

                If codiceCE Then
                    MsgBox("2 timbrature stessa persona in 1 min.")
                Else
                    ' Only the line found above is replaced, with the code followed by the new
                    ' punches; the other lines keep their order.
                    Dim timbr2 As String = Codice & ";" & a
                    ' Only the line found above is replaced.
                    righe(direzione) = timbr2
                    ' Join puts CRLF between the elements, and the trailing "" element keeps the
                    ' file's final line break.
                    riscrittura = String.Join(vbCrLf, righe)
                    If riscrittura.IndexOf(";") = -1 Then
                        Exit Sub
                    End If
                    ' verificaRiga collapses repeated ";" across the whole file text before it is
                    ' written.
                    riscrittura = verificaRiga(riscrittura)
                    Dim writer2 As New System.IO.StreamWriter(fileGiorno)
                    writer2.Write(riscrittura)
                    writer2.Close()
                    fileScritto = True
                    riga = direzione
                End If
            Else
                ' If the existing file text is not empty but holds no ";" at all, the method
                ' returns without writing and without a message.
                If riscrittura <> "" And riscrittura.IndexOf(";") = -1 Then
                    Exit Sub
                End If
                Dim writer2 As New System.IO.StreamWriter(fileGiorno)
                ' The file is rewritten as its kept lines followed by one new line for this code.
                writer2.Write(riscrittura & Codice & ";" & a & vbCrLf)
                writer2.Close()
                fileScritto = True
                riga = 1
            End If
        End If
        MsgBox("timbrature salvate correttamente")
        ' Reloading rebuilds the grid from the files, and ultimariga returns the cursor to the
        ' edited row.
        elencone()
    End Sub
    ''' <summary>
    ''' Replaces ";;" with ";" until none is left. Replace works on non-overlapping pairs, so
    ''' "a;;;;b" becomes "a;;b" after one pass and "a;b" after the next. Empty fields therefore
    ''' disappear, and later values move left.
    ''' </summary>
    Public Function verificaRiga(ByVal riga As String) As String
        Dim occorrenza As Boolean = False
        Do
            If riga.IndexOf(";;") = -1 Then
                occorrenza = True
            Else
                riga = riga.Replace(";;", ";")
            End If
        Loop Until occorrenza = True
        Return riga

    End Function


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Only year and month are preset, for both start and end; the day combos are left as they are.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Text = Today.Year
        ComboBox4.Text = Today.Year
        ' Months below 10 get a leading zero so they match the yyyy-mm folder names used by
        ' elencone.
        If Today.Month < 10 Then
            ComboBox2.Text = "0" & Today.Month
            ComboBox5.Text = "0" & Today.Month
        Else
            ComboBox2.Text = Today.Month
            ComboBox5.Text = Today.Month
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the day file of the shown row from the grid, leaving out that row's code, after the
    ''' user confirms.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("Confermi la cancellazione della riga?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim Mese As String
            Dim Codice As String
            Dim Giorno As String
            Codice = CodiceTextBox.Text
            Giorno = GiornoTextBox.Text
            Dim cartella As String = Form1.TextBox1.Text
            Mese = MeseTextBox.Text
            If Mese.Length = 1 Then
                Mese = "0" & Mese
            End If
            Dim fileGiorno As String = cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese & IO.Path.DirectorySeparatorChar & Giorno & ".csv"
            Dim riscrittura As String = ""
            Dim x As Integer
            If System.IO.Directory.Exists(cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese) Then
            Else
                System.IO.Directory.CreateDirectory(cartella & IO.Path.DirectorySeparatorChar & AnnoTextBox.Text & "-" & Mese)
            End If

            riscrittura = ""
            If System.IO.File.Exists(fileGiorno) = False Then

            Else
                ' Opening the writer empties the file at once, so the file is rebuilt only from
                ' the grid rows that follow.
                Dim writer2 As New System.IO.StreamWriter(fileGiorno)
                riscrittura = ""
                For x = 0 To DataGridView1.RowCount - 1
                    ' Rows are matched as text against the day, month and year boxes, which
                    ' inserisciCampo filled from this same grid.
                    If DataGridView1.Rows(x).Cells(2).Value.ToString = GiornoTextBox.Text And DataGridView1.Rows(x).Cells(3).Value.ToString = MeseTextBox.Text And DataGridView1.Rows(x).Cells(4).Value.ToString = AnnoTextBox.Text Then
                        ' Every row of that day with the shown code is left out. Each other row is
                        ' written as its code followed by its punches up to the first empty cell,
                        ' as in "123;08:00;12:00".
                        If DataGridView1.Rows(x).Cells(0).Value.ToString = CodiceTextBox.Text Then
                        Else
                            riscrittura = DataGridView1.Rows(x).Cells(0).Value.ToString
                            For i As Int16 = 5 To 14
                                If DataGridView1.Rows(x).Cells(i).Value.ToString <> "" Then
                                    riscrittura = riscrittura & ";" & DataGridView1.Rows(x).Cells(i).Value.ToString
                                Else
                                    Exit For
                                End If
                            Next
                            riscrittura = verificaRiga(riscrittura)
                            writer2.WriteLine(riscrittura)
                        End If
                    End If
                Next
                writer2.Close()
            End If
            MsgBox("timbrature cancellate correttamente")
            ' The grid is reloaded from the rewritten files; ultimariga is not changed here.
            elencone()
        End If

    End Sub
End Class
