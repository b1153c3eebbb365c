''' <summary>
''' Lets the user build, load, save and delete named selections of entries listed in an Elenco.csv
''' file. On load, the tree is filled from that CSV, one node per line, and the combo box is filled
''' from the text files in the Liste folder. Picking a list re-checks the nodes whose six-character
''' code appears in that list's file, and saving writes the checked codes back as one
''' semicolon-terminated line. Both the save and delete handlers call elliste afterwards, so the
''' combo box stays in step with the folder and every node is unchecked again.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strmLettore As System.IO.StreamReader
        Dim impostazioni As String
        ' Only the first line of Impostazioni.txt is read, and it is treated as a directory path.
        strmLettore = New System.IO.StreamReader(Application.StartupPath & "\Impostazioni.txt")
        impostazioni = strmLettore.ReadLine
        strmLettore.Close()
        If My.Computer.FileSystem.DirectoryExists(impostazioni) Then
            aggiornaElenco()
        Else
            ' When that path does not exist, the tree is still filled if Form1's tree holds more
            ' than one node.
            If Form1.TreeView1.Nodes.Count > 1 Then
                aggiornaElenco()
            End If
        End If
        elliste()
    End Sub

    Sub elliste()
        Dim nomeLista As String
        Dim files() As String
        Dim i As Short

        files = IO.Directory.GetFiles(Application.StartupPath & "\Liste")


        ComboBox1.Items.Clear()
        ' With an empty Liste folder, UBound returns -1, so the loop does not run.
        For i = 0 To UBound(files)
            nomeLista = My.Computer.FileSystem.GetName(files(i))
            ' Replace removes ".txt" wherever it occurs in the name, not just at the end.
            ComboBox1.Items.Add(nomeLista.Replace(".txt", ""))
        Next
        ComboBox1.Text = ""


        For i = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False
        Next i
    End Sub

    Sub aggiornaElenco()
        Dim riga As String
        Dim strmLettore As System.IO.StreamReader

        TreeView1.Nodes.Clear()
        Dim percorso As String

        ' The CSV is looked up in the folder currently typed in Form1.TextBox1.
        percorso = Form1.TextBox1.Text & "\Elenco.csv"

        If My.Computer.FileSystem.FileExists(Form1.TextBox1.Text & "\Elenco.csv") Then
            strmLettore = New System.IO.StreamReader(percorso)
            ' Each CSV line becomes one node with its semicolons shown as " - ", e.g.
            ' "123456;Rossi" becomes "123456 - Rossi"; blank lines are skipped.
            Do
                riga = strmLettore.ReadLine
                If riga <> "" Then
                    TreeView1.Nodes.Add(riga.Replace(";", " - "))
                End If
            Loop Until strmLettore.EndOfStream = True
            strmLettore.Close()
        Else
            MsgBox("Non è presente il file 'Elenco.csv' nella cartella 'GiorniPresenze' selezionata")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Short
        TextBox1.Text = ""
        For i = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False
        Next i
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A failed deletion, such as a missing file, is caught and only reported.
        Try
            If TextBox1.Text = "" Then
                MsgBox("selezionare una lista")
            Else
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\Liste\" & TextBox1.Text & ".txt")

                elliste()
                TextBox1.Text = ""
                MsgBox("Lista cancellata correttamente")
            End If
        Catch ex As Exception
            MsgBox("errore di cancellazione")
        End Try

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim strmLettore As System.IO.StreamReader
        Dim riga As String

        Dim nomeAChar() As String
        Dim i As Integer
        Dim pos As Integer

        TextBox1.Text = ComboBox1.Text
        ' The list file is expected to hold one line such as "123456;654321;".
        strmLettore = New System.IO.StreamReader(Application.StartupPath & "\Liste\" & ComboBox1.Text & ".txt")
        riga = strmLettore.ReadLine
        strmLettore.Close()

        For i = 0 To TreeView1.Nodes.Count - 1
            ReDim nomeAChar(2)
            ' Each node text must start with a six-character code followed by " - ", and must be
            ' at least nine characters long, or Substring throws.
            nomeAChar(0) = TreeView1.Nodes(i).Text.Substring(0, 6)
            nomeAChar(2) = TreeView1.Nodes(i).Text.Substring(9)
            ' Appending ";" matches a whole code in the saved line, so "123456" matches
            ' "123456;654321;".
            pos = riga.IndexOf(nomeAChar(0) & ";")
            If pos <> -1 Then
                TreeView1.Nodes(i).Checked = True
            Else
                TreeView1.Nodes(i).Checked = False
            End If

        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim strmScrittore As System.IO.StreamWriter
        Dim nomeAChar() As String
        Dim i As Short
        Dim riga As String

        If TextBox1.Text = "" Then
            MsgBox("inserire il nome della lista")
            Exit Sub
        End If
        ' An existing list with the same name is overwritten.
        strmScrittore = New System.IO.StreamWriter(Application.StartupPath & "\Liste\" & TextBox1.Text & ".txt")

        riga = ""
        For i = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Checked = True Then
                ReDim nomeAChar(2)
                nomeAChar(0) = TreeView1.Nodes(i).Text.Substring(0, 6)
                nomeAChar(2) = TreeView1.Nodes(i).Text.Substring(9)
                ' Two checked nodes give, for example, "123456;654321;"; with none checked, an
                ' empty line is written.
                riga = riga & nomeAChar(0) & ";"
            End If
        Next i

        strmScrittore.WriteLine(riga)
        strmScrittore.Close()

        elliste()
        TextBox1.Text = ""
        MsgBox("Lista salvata correttamente")


    End Sub
End Class
