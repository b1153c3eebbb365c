''' <summary>
''' La cartella salvata, seleziona/deseleziona tutti, l'ultimo giorno del mese e le opzioni che si
''' escludono.
''' </summary>
Public Class CartellaEOpzioniTest
    <Fact>
    Public Sub SalvaLaCartellaScritta()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   Dim altra As String = NuovaCartella()
                   f.TextBox1.Text = altra
                   f.Button11.PerformClick()
                   ' Avvia wrote the first folder into Impostazioni.txt; after Button11 its first
                   ' line must be the new folder.
                   Assert.Equal(altra, File.ReadAllLines(Path.Combine(App, "Impostazioni.txt"))(0))
                   Assert.Equal("Cartella salvata correttamente", Messaggi.Single())
               End Sub)
    End Sub

    <Fact>
    Public Sub SelezionaEDeselezionaTutti()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   f.TreeView1.Nodes(1).Checked = True
                   ' With only the second node checked, the first press checks every node and the
                   ' second press clears them all.
                   f.Button3.PerformClick()
                   Assert.True(f.TreeView1.Nodes.Cast(Of TreeNode).All(Function(n) n.Checked))
                   f.Button3.PerformClick()
                   Assert.True(f.TreeView1.Nodes.Cast(Of TreeNode).All(Function(n) Not n.Checked))
               End Sub)
    End Sub

    <Fact>
    Public Sub AnnoEMeseImpostanoIlPrimoEUltimoGiorno()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   f.ComboBox1.Text = "2012"
                   f.ComboBox2.Text = "02"
                   Assert.Equal("1", f.ComboBox3.Text)
                   ' 2012 is a leap year, so February ends on the 29th.
                   Assert.Equal("29", f.ComboBox4.Text)
                   f.ComboBox3.Text = "5"
                   ' Changing the year resets the first day from 5 back to 1 and recomputes the
                   ' last day, which is 28 for 2013.
                   f.ComboBox1.Text = "2013"
                   Assert.Equal("1", f.ComboBox3.Text)
                   Assert.Equal("28", f.ComboBox4.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpzioniCheSiEscludono()
        Esegui(Sub()
                   Dim f As Form1 = Avvia(NuovaCartella())
                   f.CheckBox2.Checked = True
                   f.CheckBox6.Checked = True
                   ' CheckBox2 and CheckBox6 exclude each other: checking one unchecks the other.
                   Assert.False(f.CheckBox2.Checked)
                   f.CheckBox2.Checked = True
                   Assert.False(f.CheckBox6.Checked)
                   ' CheckBox8 is enabled only while CheckBox1 is checked.
                   Assert.False(f.CheckBox8.Enabled)
                   f.CheckBox1.Checked = True
                   Assert.True(f.CheckBox8.Enabled)
                   f.CheckBox9.Checked = True
                   f.CheckBox8.Checked = True
                   ' CheckBox8 and CheckBox9 likewise exclude each other, and whichever is checked
                   ' last wins.
                   Assert.False(f.CheckBox9.Checked)
                   f.CheckBox9.Checked = True
                   Assert.False(f.CheckBox8.Checked)
                   f.CheckBox1.Checked = False
                   ' Unchecking CheckBox1 disables CheckBox8 again.
                   Assert.False(f.CheckBox8.Enabled)
               End Sub)
    End Sub
End Class
