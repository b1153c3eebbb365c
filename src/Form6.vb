''' <summary>
''' Keeps a two-column cost table (Categoria, Costo) in the db.s3db file inside the folder named by
''' Form1.TextBox1, shown in DataGridView1. On load it copies the category list from
''' Form1.ComboBox7, creates the table if a test query fails, and then fills the grid through
''' aggiorna. Selecting a grid row copies each cell into the control named after its column header
''' plus "TextBox". Saving and deleting read those same controls back by header name, so the grid
''' headers and control names must match. GestioneDB runs every query.
''' </summary>
Public Class Form6
    Private datiCosti As DataSet
    ''' <summary>
    ''' Table name used by the SELECT, INSERT, UPDATE and DELETE statements built here.
    ''' </summary>
    Dim nomeTabella As String = "Costi"
    Dim destinazione As String
    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        destinazione = Form1.TextBox1.Text
        Dim i As Int16
        CategoriaTextBox.Items.Clear()
        For i = 0 To Form1.ComboBox7.Items.Count - 1
            CategoriaTextBox.Items.Add(Form1.ComboBox7.Items(i))
        Next
        ' If the test SELECT fails, the table is created and then loaded. A creation error is
        ' shown in Form2, but aggiorna still runs.
        If GestioneDB.controlla("SELECT * FROM [Costi]", destinazione & "\db.s3db") = True Then
            aggiorna()
        Else
            Dim stringa As String
            stringa = "CREATE TABLE [Costi] ([Categoria] vARCHAR(20) NOT NULL , [Costo] numeric NOT NULL);"
            Try
                GestioneDB.Aggiorna(stringa, destinazione & "\db.s3db", "")
            Catch ex As Exception
                Form2.Show()
                Form2.TextBox1.Text = "Errore :" & ex.ToString
            End Try
            aggiorna()
        End If
    End Sub

    Public Sub aggiorna()
        Try
            ' Reloads the whole table into datiCosti, which Button4 uses for its existence check.
            ' Errors are swallowed, so the grid keeps its previous data.
            datiCosti = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "]", destinazione & "\db.s3db", "")
            DataGridView1.DataSource = datiCosti.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
        End Try
    End Sub

    Function Rimpiazza(ByVal newtesto As String) As String
        ' Doubles apostrophes and turns the other quote-like marks into two apostrophes. For
        ' example, "l'auto" becomes "l''auto", and "a < b" becomes "ab".
        Rimpiazza = Replace(newtesto, "'", "''")
        Rimpiazza = Replace(Rimpiazza, "`", "''")
        Rimpiazza = Replace(Rimpiazza, "ˆ", "''")
        Rimpiazza = Replace(Rimpiazza, "‘", "''")
        Rimpiazza = Replace(Rimpiazza, "’", "''")
        Rimpiazza = Replace(Rimpiazza, "^", """")
        Rimpiazza = Replace(Rimpiazza, " < ", "", Compare:=vbTextCompare)
        Rimpiazza = Replace(Rimpiazza, " > ", "", Compare:=vbTextCompare)
        Return Rimpiazza
    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        nuovo()
    End Sub
    Public Sub nuovo()
        CategoriaTextBox.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim stringa As String
        Try
            ' The key comes from the control matching the first column header, not from the grid.
            ' Because selecting a row copies it into the controls, this is normally the selected
            ' row's category.
            stringa = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "')"
            GestioneDB.Aggiorna(stringa, destinazione & "\db.s3db", "")
            aggiorna()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Int16
        Dim trovato As Boolean = False
        Try
            For i = 0 To datiCosti.Tables(0).Rows.Count - 1
                ' Compares each row's first column with the typed category. If datiCosti was never
                ' loaded, the exception leaves trovato False and an insert is attempted.
                If datiCosti.Tables(0).Rows(i).Item(0) = CategoriaTextBox.Text Then
                    trovato = True
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            If trovato = True Then
                GestioneDB.Aggiorna(stringaUpdate, destinazione & "\db.s3db", "")
                MsgBox("Dati aggiornati correttamente")
                aggiorna()
            Else
                GestioneDB.Aggiorna(stringaInsert, destinazione & "\db.s3db", "")
                MsgBox("Dati aggiornati correttamente")
                aggiorna()
            End If
        Catch ex As Exception
            Form2.Show()
            Form2.TextBox1.Text = "Errore :" & ex.ToString
        End Try
        ' The category field is cleared whether the save succeeded or not.
        nuovo()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        mostraRigaSelezionata()
    End Sub

    Public Sub mostraRigaSelezionata()
        Dim i As Int16
        Try
            For i = 0 To DataGridView1.ColumnCount - 1
                ' SelectedRows(0) needs a whole selected row. Without one, the exception silently
                ' ends the copy.
                inserisciCampo(DataGridView1.Columns(i).HeaderText, DataGridView1.SelectedRows(0).Cells(i).Value.ToString)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Sub inserisciCampo(ByVal nome As String, ByVal testo As String)
        For Each C As Control In Controls
            ' Only direct children of the form are searched, so a control inside a panel or group
            ' is never matched.
            If TypeOf C Is TextBox And C.Name = nome & "TextBox" Then
                C.Text = testo
                Exit For
            ElseIf TypeOf C Is MaskedTextBox And C.Name = nome & "TextBox" Then
                C.Text = testo
                Exit For
            ElseIf TypeOf C Is ComboBox And C.Name = nome & "TextBox" Then
                C.Text = testo
                Exit For
            End If
        Next C
    End Sub

    Public Function stringaInsert() As String
        Dim i As Int16
        ' With headers Categoria and Costo and fields "Viaggi" and "12,5", this builds INSERT INTO
        ' [Costi] ([Categoria], [Costo]) VALUES ('Viaggi', '12.5').
        stringaInsert = "INSERT INTO [" & nomeTabella & "] ("
        For i = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaInsert = stringaInsert & "[" & DataGridView1.Columns(i).HeaderText & "]) VALUES ("
            Else
                stringaInsert = stringaInsert & "[" & DataGridView1.Columns(i).HeaderText & "], "
            End If
        Next
        For i = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaInsert = stringaInsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "') "
            Else
                stringaInsert = stringaInsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next
        Return stringaInsert
    End Function

    Public Function TrovaText(ByVal testo As String) As String
        TrovaText = ""
        For Each C As Control In Controls
            If TypeOf C Is TextBox And C.Name = testo & "TextBox" Then
                ' TextBox commas become dots, so a decimal typed as 12,5 is stored as 12.5.
                ' MaskedTextBox and ComboBox text is returned unchanged, and no match returns "".
                TrovaText = C.Text.Replace(",", ".")
                Exit For
            ElseIf TypeOf C Is MaskedTextBox And C.Name = testo & "TextBox" Then
                TrovaText = C.Text
                Exit For
            ElseIf TypeOf C Is ComboBox And C.Name = testo & "TextBox" Then
                TrovaText = C.Text
                Exit For
            End If
        Next C
        Return TrovaText
    End Function

    Public Function stringaUpdate() As String
        Dim i As Int16
        stringaUpdate = "UPDATE [" & nomeTabella & "] SET"
        ' Starts at 1 because column 0 is the key used in WHERE. For example, this gives UPDATE
        ' [Costi] SET [Costo] = '12.5' WHERE [Categoria] = 'Viaggi'.
        For i = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                stringaUpdate = stringaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "' WHERE ["
            Else
                stringaUpdate = stringaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next
        stringaUpdate = stringaUpdate & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "'"
        Return stringaUpdate
    End Function

End Class
