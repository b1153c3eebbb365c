Imports System.Data

Module GestioneDB

	Friend FileVerifica As String
	''' <summary>
	''' Counts the polling ticks of Timer11 since the last call to controlla, which resets it to 0.
	''' </summary>
	Dim cont As Integer
	Friend WithEvents Timer11 As Timer
	Friend WithEvents Timer12 As Timer
	''' <summary>
	''' Outcome of the last wait. controlla and occupa set it to 0 (pending), the Timer11 tick sets
	''' 1 when the file reads "Libero" and 2 when it gives up.
	''' </summary>
	Dim risultato As Int16
	''' <summary>
	''' Text that the next Timer12 tick writes into FileVerifica: "Occupato" after occupa, "Libero"
	''' after libera.
	''' </summary>
	Dim stato As String

	''' <summary>
	''' On success the returned string is empty. On any failure it holds the exception's full text,
	''' so callers test for an empty result instead of catching.
	''' </summary>
	Public Function Aggiorna22(ByVal querystring As String, ByVal database As String, ByVal file As String) As String
		Dim risultatoAggiorna As String = ""
		Try
			' Dichiaro le variabili 
			Dim connessione As SQLite.SQLiteConnection
			connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)
			Dim sqlcmd0

			'apro la connessione
			connessione.Open()
			sqlcmd0 = New SQLite.SQLiteCommand(querystring, connessione)
			Dim righeInteressate As Integer = sqlcmd0.ExecuteNonQuery
			connessione.Close()
		Catch ex As Exception

			risultatoAggiorna = ex.ToString
		End Try
		Return risultatoAggiorna
	End Function

	''' <summary>
	''' Starts a non-blocking wait for the status file to read "Libero". The caller learns the
	''' outcome only through risultato once Timer11 stops.
	''' </summary>
	Sub controlla(ByVal file As String)
		FileVerifica = file
		cont = 0
		risultato = 0
		Timer11 = New Timer
		Timer11.Interval = 317
		Timer11.Start()

	End Sub
	Sub Timer11_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer11.Tick
		Try
			cont = cont + 1
			' With a 317 ms interval, the 15th tick comes about 4.8 s after the start. So at most
			' 14 reads are tried before risultato becomes 2 and the warning is shown.
			If cont >= 15 Then
				risultato = 2
				Timer11.Stop()
				MsgBox("Attenzione il Database potrebbe non essere Aggiornato correttamente")
			Else
				' il file viene letto
				Dim sr As New IO.StreamReader(FileVerifica)
				Dim riga As String
				riga = sr.ReadLine
				sr.Close()
				'Controllo che la 1° riga sia = "Libero"
				If riga = "Libero" Then
					risultato = 1
					Timer11.Stop()
				End If
			End If
		Catch ex As Exception

		End Try
	End Sub
	''' <summary>
	''' Stop comes only after the write succeeds. If the file cannot be opened, the timer keeps
	''' firing every 133 ms until a write gets through.
	''' </summary>
	Sub Timer12_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer12.Tick
		Try

			'Qui scrivo il file stato
			Dim sw As New IO.StreamWriter(FileVerifica)
			'Scrivo lo stato
			sw.WriteLine(stato)
			'Chiudo il file
			sw.Close()
			'Fermo il timer
			Timer12.Stop()
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Marks the status file "Occupato" after a 133 ms delay rather than at once. The write happens
	''' in the Timer12 tick, so the file is unchanged when this returns.
	''' </summary>
	Sub occupa(ByVal file As String)
		FileVerifica = file
		stato = "Occupato"
		risultato = 0
		Timer12 = New Timer
		Timer12.Interval = 133
		'Avvio il timer2
		Timer12.Start()

	End Sub
	''' <summary>
	''' Unlike occupa, this leaves risultato as it was.
	''' </summary>
	Sub libera(ByVal file As String)
		FileVerifica = file
		stato = "Libero"
		Timer12 = New Timer
		Timer12.Interval = 133
		Timer12.Start()
	End Sub
	Public Function Seleziona(ByVal querystring As String, ByVal database As String, ByVal file As String) As DataSet
		Dim risultato As DataSet
		Try
			' Dichiaro le variabili 
			Dim dataadapter As SQLite.SQLiteDataAdapter
			Dim connessione As SQLite.SQLiteConnection
			connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

			' The adapter opens the closed connection for Fill and closes it again afterwards, so
			' no explicit Open or Close is needed here.
			dataadapter = New SQLite.SQLiteDataAdapter(querystring, connessione)
			Dim dataset As New DataSet

			dataadapter.Fill(dataset)
			risultato = dataset
		Catch ex As Exception
		End Try
		' If the query fails, the exception is discarded and the caller receives Nothing instead
		' of a DataSet.
		Return risultato
	End Function
	Public Function Seleziona(ByVal querystring As String, ByVal database As String, ByVal file As String, ByVal senzaerrore As Boolean) As DataSet
		Dim risultato As DataSet
		Try
			' Dichiaro le variabili 
			Dim dataadapter As SQLite.SQLiteDataAdapter
			Dim connessione As SQLite.SQLiteConnection
			connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

			dataadapter = New SQLite.SQLiteDataAdapter(querystring, connessione)
			Dim dataset As New DataSet

			dataadapter.Fill(dataset)
			risultato = dataset
		Catch ex As Exception
		End Try
		Return risultato
	End Function
	Public Sub Aggiorna(ByVal querystring As String, ByVal database As String, ByVal file As String)
		Try
			' Dichiaro le variabili 
			Dim connessione As SQLite.SQLiteConnection
			connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)
			Dim sqlcmd0

			'apro la connessione
			connessione.Open()
			sqlcmd0 = New SQLite.SQLiteCommand(querystring, connessione)
			Dim righeInteressate As Integer = sqlcmd0.ExecuteNonQuery
			connessione.Close()
		Catch ex As Exception
			' The bare Throw rethrows the original exception with its stack trace intact.
			Throw
		End Try
	End Sub
	Public Sub Aggiorna2(ByVal querystring As String, ByVal database As String, ByVal file As String)
		Dim conta As Int16 = 0
		'Ciclo che ritenta l'aggiornamento fino a 4 volte, attendendo tra un tentativo e l'altro;
		'se anche l'ultimo fallisce l'errore passa al chiamante
		Do
			Try
				' Dichiaro le variabili
				Dim connessione As SQLite.SQLiteConnection
				connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)
				Dim sqlcmd0
				'apro la connessione
				connessione.Open()
				sqlcmd0 = New SQLite.SQLiteCommand(querystring, connessione)
				Dim righeInteressate As Integer = sqlcmd0.ExecuteNonQuery
				connessione.Close()
				Exit Do
			Catch ex As Exception
				' conta goes 0, 1, 2, 3. A failure at 3 is the fourth attempt, so it propagates
				' without a final sleep. A success leaves through Exit Do before the increment.
				If conta = 3 Then Throw
				Threading.Thread.Sleep(357)
			End Try
			conta += 1
		Loop Until conta > 3
	End Sub
	''' <summary>
	''' Has no Try block, so any connection or query error reaches the caller directly.
	''' </summary>
	Public Sub AggiornaSenzaBlocco(ByVal querystring As String, ByVal database As String)
		' Dichiaro le variabili 
		Dim connessione As SQLite.SQLiteConnection
		connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)
		Dim sqlcmd0

		'apro la connessione
		connessione.Open()
		sqlcmd0 = New SQLite.SQLiteCommand(querystring, connessione)
		Dim righeInteressate As Integer = sqlcmd0.ExecuteNonQuery
		connessione.Close()
	End Sub
	''' <summary>
	''' Restituisce il primo indice libero nella sequenza degli indici della prima colonna
	''' </summary>
	''' <param name="dt"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Function nuovo(ByVal dt As DataSet) As Int16
		Dim somma As Int16 = 0
		For cont As Int16 = 0 To dt.Tables(0).Rows.Count - 1
			' Expects column 0 to be ascending from 1. Example: values 1, 2, 4. Rows 0 and 1
			' match, so somma becomes 2. Row 2 holds 4, not 3, so the loop exits, and the function
			' returns 3. An empty table returns 1.
			If CInt(dt.Tables(0).Rows(cont).Item(0)) = cont + 1 Then
				somma = cont + 1
			Else
				Exit For
			End If
		Next
		somma += 1
		Return somma
	End Function
	Function cègià(ByVal dt As DataSet, ByVal indice As Integer) As Boolean
		Dim controllo As Boolean = False
		For cont As Int16 = 0 To dt.Tables(0).Rows.Count - 1
			' This is a linear scan of column 0. An empty table gives False, and a value that CInt
			' cannot convert throws to the caller.
			If CInt(dt.Tables(0).Rows(cont).Item(0)) = indice Then
				controllo = True
				Exit For
			End If
		Next
		Return controllo
	End Function
	Function cègià2(ByVal dt As DataSet, ByVal indice2 As Integer, ByVal indice As String) As Boolean
		Try
			Dim controllo As Boolean = False
			For cont As Int16 = 0 To dt.Tables(0).Rows.Count - 1
				'NOTA BISOGNA CONTROLLARE ANCHE IL CAMPO 9 scheda cercautente
				If dt.Tables(0).Rows(cont).Item(0) = indice And dt.Tables(0).Rows(cont).Item(9) = indice2 Then
					controllo = True
					Exit For
				End If
			Next
			Return controllo
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Function controlla(ByVal querystring As String, ByVal database As String) As Boolean
		Try
			' Dichiaro le variabili 
			Dim dataadapter As SQLite.SQLiteDataAdapter
			Dim connessione As SQLite.SQLiteConnection
			connessione = New SQLite.SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

			dataadapter = New SQLite.SQLiteDataAdapter(querystring, connessione)
			Dim dataset As New DataSet

			dataadapter.Fill(dataset)
			' True only means the query ran without error. The filled rows are discarded.
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

End Module
