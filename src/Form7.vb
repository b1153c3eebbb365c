' Lets the user check nodes in Form1's TreeView by a saved list file, an Opzionale value or a
' Categoria value. On load, the combo boxes are filled from the text files in the Liste folder
' beside the executable and from the ELENCO table of db.s3db, in the folder held by
' Form1.TextBox1. Button1 applies only the first non-empty choice, in the order list, Opzionale,
' Categoria, then closes the form.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO

Public Class Form7
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Form4.Show()
    End Sub

    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elencoListe()
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        Dim i As Short
        Dim ds As DataSet
        Dim controllo As String = ""
        ' The query is sorted, so equal values sit next to each other and comparing with the
        ' previous one removes duplicates, e.g. rows A, A, B add only A and B.
        ds = GestioneDB.Seleziona("Select Categoria from ELENCO WHERE Categoria <> '' order by Categoria", Form1.TextBox1.Text & "\db.s3db", "")
        ' An exception while reading rows is swallowed, so the combo keeps the items added before
        ' it.
        Try
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If controllo <> ds.Tables(0).Rows(i).Item(0).ToString Then
                    controllo = ds.Tables(0).Rows(i).Item(0).ToString
                    ComboBox2.Items.Add(controllo)
                End If
            Next
        Catch ex As Exception

        End Try
        controllo = ""
        ds = New DataSet
        ds = GestioneDB.Seleziona("Select Opzionale from ELENCO WHERE Opzionale <> '' order by Opzionale", Form1.TextBox1.Text & "\db.s3db", "")
        Try
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If controllo <> ds.Tables(0).Rows(i).Item(0).ToString Then
                    controllo = ds.Tables(0).Rows(i).Item(0).ToString
                    ComboBox1.Items.Add(controllo)
                End If
            Next
        Catch ex As Exception

        End Try
        ' Clearing the texts leaves no filter chosen, since Button1 acts on the first non-empty
        ' box.
        ComboBox6.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Lists each file in Liste with every ".txt" removed from its name, or creates the folder if
    ''' it is missing, leaving ComboBox6's items untouched.
    ''' </summary>
    Public Sub elencoListe()
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Liste") Then
            Dim listafiles() As String = IO.Directory.GetFiles(Application.StartupPath & "\Liste")
            ComboBox6.Items.Clear()
            Dim j As Short
            For j = 0 To UBound(listafiles)
                Dim nomefile As String = My.Computer.FileSystem.GetName(listafiles(j))
                ComboBox6.Items.Add(nomefile.Replace(".txt", ""))
            Next
        Else
            CreateDirectory(Application.StartupPath & "\Liste")
        End If
    End Sub



    ''' <summary>
    ''' A missing list file or no filter shows a message and keeps the form open; otherwise the form
    ''' closes after the nodes are checked.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If ComboBox6.Text <> "" Then
            If Not File.Exists(Application.StartupPath & "\Liste\" & ComboBox6.Text & ".txt") Then
                MsgBox("Lista non trovata")
                Exit Sub
            End If
            Dim i As Integer
            ' Only the list branch unchecks every node first, while the database branches add
            ' checks to those already set.
            For i = 0 To Form1.TreeView1.Nodes.Count - 1
                Form1.TreeView1.Nodes(i).Checked = False
            Next
            Dim myfile As StreamReader = New StreamReader(Application.StartupPath & "\Liste\" & ComboBox6.Text & ".txt")
            ' Only the first line of the file is read, holding codes separated by semicolons.
            Dim txt As String = myfile.ReadLine()
            myfile.Close()
            If txt Is Nothing Then txt = ""
            For j = 0 To Form1.TreeView1.Nodes.Count - 1
                Dim compare As String()
                ReDim compare(2)
                ' A node's code is the first six characters of its text, so node texts must be at
                ' least nine characters long for these Substring calls.
                compare(0) = Form1.TreeView1.Nodes(j).Text.Substring(0, 6)
                compare(2) = Form1.TreeView1.Nodes(j).Text.Substring(9)

                ' With the line "ABC123;XYZ789;", a node whose text begins "ABC123" is checked.
                If txt.IndexOf(compare(0) & ";") <> -1 Then
                    Form1.TreeView1.Nodes(j).Checked = True
                End If
            Next

        ElseIf ComboBox1.Text <> "" Then
            Dim ds As DataSet
            ds = New DataSet
            ' Single quotes are doubled so a value such as O'Neil stays inside the SQL literal.
            ds = GestioneDB.Seleziona("Select * from ELENCO WHERE Opzionale = '" & ComboBox1.Text.Replace("'", "''") & "' order by Opzionale", Form1.TextBox1.Text & "\db.s3db", "")

            For i As Short = 0 To ds.Tables(0).Rows.Count - 1
                For i2 As Short = 0 To Form1.TreeView1.Nodes.Count - 1
                    Dim compare As String()
                    ReDim compare(2)
                    compare(0) = Form1.TreeView1.Nodes(i2).Text.Substring(0, 6)
                    compare(2) = Form1.TreeView1.Nodes(i2).Text.Substring(9)
                    ' The first column of each matching row is compared with the six-character
                    ' code of every node.
                    If compare(0) = ds.Tables(0).Rows(i).Item(0).ToString Then
                        Form1.TreeView1.Nodes(i2).Checked = True
                    End If
                Next
            Next
        ElseIf ComboBox2.Text <> "" Then
            Dim ds As DataSet
            ds = New DataSet
            ds = GestioneDB.Seleziona("Select * from ELENCO WHERE Categoria = '" & ComboBox2.Text.Replace("'", "''") & "' order by Categoria", Form1.TextBox1.Text & "\db.s3db", "")
            For i0 As Short = 0 To ds.Tables(0).Rows.Count - 1
                For i2 As Short = 0 To Form1.TreeView1.Nodes.Count - 1
                    Dim compare As String()
                    ReDim compare(2)
                    compare(0) = Form1.TreeView1.Nodes(i2).Text.Substring(0, 6)
                    compare(2) = Form1.TreeView1.Nodes(i2).Text.Substring(9)
                    If compare(0) = ds.Tables(0).Rows(i0).Item(0).ToString Then
                        Form1.TreeView1.Nodes(i2).Checked = True
                    End If
                Next
            Next
        Else
            MsgBox("Selezionare almeno un filtro")
            Exit Sub
        End If
        Me.Close()
    End Sub
End Class
