''' <summary>
''' "Crea Report in Excel" (Button4) e "Gestione Commesse" (Form3), sullo stand-in di
''' Excel, che salva il foglio come righe separate da tabulazioni.
''' </summary>
Public Class ExcelTest
    ''' <summary>
    ''' This is the R1C1 formula of the TOT column, stored as text: it computes U3 - E3 + U2 - E2 +
    ''' U1 - E1, so in a row the column-10 cell sums the three exit-minus-entry pairs held in
    ''' columns 4 to 9.
    ''' </summary>
    Private Const Formula As String = "=RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]"

    Private Shared Function Riga(ByVal ParamArray celle() As String) As String
        ' Joins cells with tabs, the way the sheet is saved one row per line, so empty cells
        ' appear as empty fields.
        Return String.Join(vbTab, celle)
    End Function

    <Fact>
    Public Sub ReportExcelSemplice()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   f.CheckBox1.Checked = True
                   f.Button4.PerformClick()
                   Dim righe() As String = Report("201404.xls")
                   Assert.StartsWith(Riga("CODICE", "Nominativo", "DATA"), righe(0))
                   ' The day is written without a leading zero, as 1/04/2014.
                   Assert.Equal(Riga("000001", "Rossi_Mario", "1/04/2014", "08:00:00", "12:00:00", "13:00:00", "17:00:00", "", "", Formula), righe(1))
                   ' Rows 1 to 3 are 000001 on the 1st, 2nd and 7th; the night shift from 22:00 to
                   ' 06:00 stays on a single row of the 1st.
                   Assert.Equal(Riga("000002", "Bianchi_Luca", "1/04/2014", "22:00:00", "06:00:00", "", "", "", "", Formula), righe(4))
                   ' A header plus three days for 000001 and two for 000002.
                   Assert.Equal(6, righe.Length)
                   Assert.Null(Errore())
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportExcelTracciatoCni()
        Esegui(Sub()
                   File.WriteAllText(Path.Combine(App, "Ordini.txt"), "Ditta=D01" & vbCrLf)
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   f.CheckBox1.Checked = True
                   f.Button4.PerformClick()
                   Dim righe() As String = Report("201404.xls")
                   ' With Ordini.txt the row changes layout: the Ditta value comes from each
                   ' employee's record (D02 for 000002 despite Ditta=D01), the name is split at
                   ' the underscore and the code keeps its last five digits.
                   Assert.Equal(Riga("", "", "D01", "Rossi", "Mario", "RG", "0", "00001", "2/04/2014", "08:07:00", "12:10:00", "", "", "", "", Formula), righe(2))
                   Assert.Equal(Riga("", "", "D02", "Bianchi", "Luca", "RG", "0", "00002", "1/04/2014", "22:00:00", "06:00:00", "", "", "", "", Formula), righe(4))
                   Assert.Null(Errore())
               End Sub)
    End Sub

    <Fact>
    Public Sub CommessaInExcelPerUnaSolaCommessa()
        Esegui(Sub()
                   Dim f As Form1 = AvviaAprile(CartellaAprile())
                   f.Button6.PerformClick()
                   Dim commesse As Form3 = Global.RiepilogoPresenze.My.MyProject.Forms.Form3
                   Dim c1 As TreeNode = commesse.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "C1.csv")
                   commesse.Button1.PerformClick()
                   For Each nodo As TreeNode In commesse.TreeView1.Nodes
                       nodo.Checked = True
                   Next
                   commesse.Button1.PerformClick()
                   ' Button1 is refused both with no commessa checked and with both checked:
                   ' exactly one is required.
                   Assert.Equal({"Selezionare almeno una commessa", "Selezionare al massimo una commessa"}, Messaggi)
                   For Each nodo As TreeNode In commesse.TreeView1.Nodes
                       nodo.Checked = nodo Is c1
                   Next
                   ' Solo i lavoratori spuntati.
                   commesse.TreeView2.Nodes(1).Checked = False
                   commesse.Button1.PerformClick()
                   ' The date keeps the form it has in the commessa file, 01/04/2014, unlike the
                   ' monthly report.
                   Assert.Equal({Riga("CODICE", "Nominativo", "DATA", "ENTRATA1", "USCITA1", "ENTRATA2", "USCITA2", "ENTRATA3", "USCITA3", "TOT"),
                                 Riga("000001", "Rossi_Mario", "01/04/2014", "08:00:00", "10:00:00", "", "", "", "", Formula)}, Report("CommessaC1.xls"))
                   Assert.Null(Errore())
                   ' Una commessa senza righe dei lavoratori spuntati dà il foglio vuoto.
                   For Each nodo As TreeNode In commesse.TreeView1.Nodes
                       nodo.Checked = nodo.Text = "C2.csv"
                   Next
                   commesse.TreeView2.Nodes(0).Checked = False
                   commesse.TreeView2.Nodes(1).Checked = True
                   commesse.Button1.PerformClick()
                   ' C2 holds only 000001 rows and only 000002 is checked, so the sheet has just
                   ' the header.
                   Assert.Equal(1, Report("CommessaC2.xls").Length)
                   Assert.Null(Errore())
               End Sub)
    End Sub
End Class
