' Builds an Excel summary from one job file. The user checks exactly one file in TreeView1, which
' lists the files in cart, and any workers in TreeView2, which is copied from Form1.TreeView1.
' Button1 keeps each line of that file that contains a checked worker's code followed by ";" and
' inserts the worker's name after the code. It then writes each kept line's fields into a copy of
' a template workbook, one row per line from row 2, with an alternating-sign formula at the end of
' the row. Any exception is shown in Form2.
Imports Microsoft.Office.Interop
Imports System.IO

Public Class Form3
    ''' <summary>
    ''' Folder of job files, set on Load from Form1's TextBox1 and read by both aggiornaElenco and
    ''' Button1.
    ''' </summary>
    Dim cart As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim selezionato As Int16 = 0
            Dim commessa As String = ""
            Dim i As Integer
            ' Counts the checked nodes; when exactly one is checked, commessa holds its file name.
            For i = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(i).Checked = True Then
                    commessa = TreeView1.Nodes(i).Text
                    selezionato = selezionato + 1
                End If
            Next
            If selezionato = 0 Then
                MsgBox("Selezionare almeno una commessa")
                Exit Sub
            ElseIf selezionato > 1 Then
                MsgBox("Selezionare al massimo una commessa")
                Exit Sub
            Else
            End If
            Dim count As Int16 = 0
            Dim righeTrovate(0) As String
            Dim righeCommessa(0) As String
            i = 0
            If My.Computer.FileSystem.FileExists(cart + "\" + commessa) Then
                ' The Do...Loop While form reads at least once, so an empty file leaves
                ' righeCommessa(0) as Nothing, which the IsNot Nothing test below skips.
                Dim sr As New StreamReader(cart + "\" + commessa)
                Do
                    ReDim Preserve righeCommessa(i)
                    Dim linea As String = sr.ReadLine()
                    righeCommessa(i) = linea
                    i = i + 1
                Loop While Not sr.EndOfStream
                sr.Close()
            Else
                Exit Sub
            End If
            For u As Int16 = 0 To TreeView2.Nodes.Count - 1
                If TreeView2.Nodes(u).Checked = True Then
                    Dim nomeLavoratore(2) As String
                    ' The node text must carry the code in characters 0-5 and the name from
                    ' character 9, e.g. "AB1234 - Rossi" gives "AB1234" and "Rossi"; shorter text
                    ' throws and ends in the Catch.
                    nomeLavoratore(0) = TreeView2.Nodes(u).Text.Substring(0, 6)
                    nomeLavoratore(2) = TreeView2.Nodes(u).Text.Substring(9)
                    For riga As Int16 = 0 To UBound(righeCommessa)
                        If righeCommessa(riga) IsNot Nothing AndAlso righeCommessa(riga).IndexOf(nomeLavoratore(0) + ";") <> -1 Then
                            ReDim Preserve righeTrovate(count)
                            ' Every occurrence is replaced, e.g. "x;AB1234;8;" becomes
                            ' "x;AB1234;Rossi;8;", so each kept row gains one field.
                            Dim cambio As String = righeCommessa(riga).Replace(nomeLavoratore(0) + ";", nomeLavoratore(0) + ";" + nomeLavoratore(2) + ";")
                            If cambio.IndexOf(vbCrLf) <> -1 Then
                                righeTrovate(count) = cambio.Substring(1)
                            Else
                                righeTrovate(count) = cambio
                            End If

                            If cambio.IndexOf(vbCrLf) <> -1 Then
                                righeTrovate(count) = cambio.Substring(1)
                            End If
                            count = count + 1
                        End If
                    Next
                End If
            Next

            'creazione diup automatico
            'giro tutti i lavoratori per vedere il num max di colonne da riempire
            Dim xlApp As Excel.Application
            Dim xlWorkbook As Excel.Workbook
            Dim xlWorksheet As Excel.Worksheet
            xlApp = CreateObject("Excel.Application")
            ' Overwrites any earlier summary for the same job, named "Commessa" plus the file name
            ' without ".csv".
            My.Computer.FileSystem.CopyFile(Application.StartupPath + "\Facsimile\FacSimile.xls", Application.StartupPath + "\Riepiloghi\Commessa" + commessa.Replace(".csv", "") + ".xls", True)
            xlWorkbook = xlApp.Workbooks.Open(Application.StartupPath + "\Riepiloghi\Commessa" + commessa.Replace(".csv", "") + ".xls")
            xlApp.Visible = True
            xlWorksheet = xlWorkbook.ActiveSheet
            Dim k2 As Int16 = 2
            Dim numColonne As Int16 = 0
            ' numColonne becomes the largest field count among the kept lines.
            For k As Int16 = 0 To UBound(righeTrovate)
                ' If no row matched, righeTrovate(0) stays Nothing and the scan stops there.
                If righeTrovate(k) = Nothing Then Exit For
                Dim ultimoCampo As Int16 = UBound(righeTrovate(k).Split(";"))
                If numColonne < ultimoCampo + 1 Then numColonne = ultimoCampo + 1
            Next
            Dim pariDispari As String = Form1.OddOrEven(numColonne)
            ' numColonne is raised by one unless Form1.OddOrEven returns "pari" for it.
            If pariDispari <> "pari" Then numColonne = numColonne + 1
            Dim formula As String
            formula = "=RC[-1]"
            For col As Int16 = 3 To numColonne
                If Form1.OddOrEven(col) <> "pari" Then
                    formula = formula & "-RC[-" & col & "]"
                Else
                    formula = formula & "+RC[-" & col & "]"
                End If
            Next
            For k As Int16 = 0 To UBound(righeTrovate)
                If righeTrovate(k) = Nothing Then Exit For
                Dim campi() As String = righeTrovate(k).Split(";")
                For m As Int16 = 0 To UBound(campi)
                    ' Fields fill the row from column 1 across, one field per cell.
                    xlWorksheet.Cells(k2, (1 + m)).value = campi(m)
                Next
                ' With at most 6 columns the formula goes in column 10 and sums columns 9 down to
                ' 4 with alternating signs (col9 - col8 + col7 - col6 + col5 - col4); otherwise it
                ' goes in column 14 and covers columns 13 down to 4.
                If numColonne <= 6 Then
                    xlWorksheet.Cells(k2, 10).select()
                    xlApp.ActiveCell.FormulaR1C1 = "=RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]"
                Else
                    xlWorksheet.Cells(k2, 14).select()
                    xlApp.ActiveCell.FormulaR1C1 = "=RC[-1]-RC[-2]+RC[-3]-RC[-4]+RC[-5]-RC[-6]+RC[-7]-RC[-8]+RC[-9]-RC[-10]"
                End If
                ' Each kept line gets its own row, starting at row 2.
                k2 = k2 + 1
            Next
        Catch ex As Exception
            ' Form2 receives the full exception text.
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" + ex.ToString
        End Try
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The folder must already exist, or aggiornaElenco only shows a message.
        cart = Form1.TextBox1.Text + "\Commesse"
        aggiornaElenco()
    End Sub

    Public Sub aggiornaElenco()
        TreeView1.Nodes.Clear()
        If My.Computer.FileSystem.DirectoryExists(cart) Then
            'lista delle cartelle
            Dim nomeFile() As String = Directory.GetFiles(cart)
            For i As Int16 = 0 To UBound(nomeFile)
                TreeView1.Nodes.Add(My.Computer.FileSystem.GetName(nomeFile(i)))
            Next
            ' Workers are copied from Form1 and checked, so by default every worker is included.
            For i As Int16 = 0 To Form1.TreeView1.Nodes.Count - 1
                TreeView2.Nodes.Add(Form1.TreeView1.Nodes(i).Text)
                TreeView2.Nodes(i).Checked = True
            Next
        Else
            MsgBox("Non è presente la cartella 'GiorniPresenze\Commesse'")
        End If
    End Sub

    ''' <summary>
    ''' Checks every worker in TreeView2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For i = 0 To TreeView2.Nodes.Count - 1
            TreeView2.Nodes(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every worker in TreeView2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For i = 0 To TreeView2.Nodes.Count - 1
            TreeView2.Nodes(i).Checked = False
        Next
    End Sub
End Class
