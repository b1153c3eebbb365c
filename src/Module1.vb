Imports Microsoft.Win32
Imports System.Security
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module Module1

	''' <summary>
	''' torna true se la password è corretta
	''' </summary>
	''' <param name="password"></param>
	''' <returns></returns>
	Public Function controllaPassword(ByVal password As String) As Boolean
		Try
			'Levo i primi 2 caratteri e gli ultimi 2 caratteri
			password = password.Remove(0, 2)
			Dim num As Int32 = password.Length
			num = num - 2
			password = password.Remove(num, 2)
			'Moltiplico per 2416
			password = CLng(password) * 2416
			Dim data As String = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath).CreationTime.ToString
			If CLng(password) = CLng(creaCodice(data)) Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			Return False
		End Try
	End Function
	''' <summary>
	''' codifica la data di creazione ricevuta per diventare Password
	''' </summary>
	''' <param name="testo"></param>
	''' <returns></returns>
	Public Function creaCodice(ByVal testo As String) As String
		testo = testo.Replace(" ", "/")
		testo = testo.Replace(".", "/")
		testo = testo.Replace("-", "/")
		testo = testo.Replace(":", "/")
		Try
			Dim moltiplicatore As Int64 = 1
			Dim moltiplico As Int32 
			'Scompongo il codice
			Dim codice() As String = testo.Split("/")
			'procedo alla creazione della parola codice
			For i As Int32 = 0 To codice.Length - 1

				moltiplico = CInt(codice(i))
				If moltiplico = 0 Then moltiplico = 1
				moltiplicatore = moltiplicatore * moltiplico
			Next
			moltiplicatore = moltiplicatore * 2416
			Return moltiplicatore.ToString
		Catch ex As Exception
			Return "426012622848"
		End Try
	End Function


	Public Class RijndaelSimple

		''' <summary>
		''' Crittografa il testo in formato chiaro ricevuto in ingresso utilizzando l' algoritmo standard Rijndael della crittografia simmetrica.
		''' </summary>
		''' <param name="plainText">testo da crittografare</param>
		''' <param name="passPhrase">frase usata per derivare la chiave segreta</param>
		''' <param name="saltValue">Sale utilizzato con l' algoritmo hash per derivare le chiavi segrete</param>
		''' <param name="hashAlgorithm">algoritmo di Hash (MD5, SHA1,ecc)</param>
		''' <param name="passwordIterations">numero di iterazioni per hash del valore password</param>
		''' <param name="initVector">vettore di inizializzazione usato dall'algoritmo Rijndael(a 16 Bytes)</param>
		''' <param name="keySize">dimensioni della chiave (8bits)</param>
		''' <returns>stringa cifrata in base64</returns>
		''' <remarks></remarks>
		Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
			Try
				' Inizializzazione del vettore binario di inizializzazione
				Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

				' Inizializzazione del vettore binario salt
				Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

				' Conversione della stringa in sequenza binaria
				Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

				' Prima passata sulla password per derivare le chiavi
				Dim password As New Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

				' Utilizzando la chiave derivata dalla password viene creata una chiave derivata dalla password (256 bits)
				Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))

				' Inizializzazione oggetto Rijndael
				Dim symmetricKey As New RijndaelManaged()

				' Inizializzazione modalità
				symmetricKey.Mode = CipherMode.CBC

				' Creazione dell' operatore di codifica con la variabile chiave e il vettore di inizializzazione
				Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

				' Definizione dello stream di memoria
				Dim memoryStream As New IO.MemoryStream()

				' Definizione dello stream che unisce memoria e crittografia
				Dim cryptoStream As New CryptoStream(memoryStream, encryptor, cryptoStreamMode.Write)

				' Codifica del testo
				cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

				' Crazione sequenza binaria criptata dal testo
				cryptoStream.FlushFinalBlock()

				' Conversione dallo stream di memoria al formato binario
				Dim cipherTextBytes As Byte() = memoryStream.ToArray

				' Chiusura degli stream 
				memoryStream.Close()
				cryptoStream.Close()

				' Conversione dello stream binario della stringa criptata in formato stringa base64
				Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)

				' Restituzione della stringa cifrata
				Return cipherText
			Catch
				Return ""
			End Try
		End Function

		''' <summary>
		''' Decifra il testo ricevuto in ingresso utilizzando l' algoritmo standard Rijndael della crittografia simmetrica.
		''' </summary>
		''' <param name="cipherText">testo crittografato con algoritmo Rijndael in formato base64</param>
		''' <param name="passPhrase">frase usata per derivare la chiave segreta</param>
		''' <param name="saltValue">Sale utilizzato con l' algoritmo hash per derivare le chiavi segrete</param>
		''' <param name="hashAlgorithm">algoritmo di Hash (MD5, SHA1,ecc)</param>
		''' <param name="passwordIterations">numero di iterazioni per hash del valore password</param>
		''' <param name="initVector">vettore di inizializzazione usato dall'algoritmo Rijndael(a 16 Bytes)</param>
		''' <param name="keySize">dimensioni della chiave (8bits)</param>
		''' <returns>testo decifrato</returns>
		''' <remarks></remarks>
		Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
			Try
				' Inizializzazione del vettore binario di inizializzazione
				Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

				' Inizializzazione del vettore binario salt
				Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

				' Conversione della stringa cifrata in sequenza binaria
				Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

				' Prima passata sulla password per derivare le chiavi
				Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

				' Utilizzando la chiave derivata dalla password viene creata una chiave derivata dalla password (256 bits)
				Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))

				' Inizializzazione oggetto Rijndael
				Dim symmetricKey As New RijndaelManaged()

				' Inizializzazione modalità
				symmetricKey.Mode = CipherMode.CBC

				' Creazione dell' operatore di decodifica con la variabile chiave e il vettore di inizializzazione
				Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

				' Definizione dello stream di memoria
				Dim memoryStream As New IO.MemoryStream(cipherTextBytes)

				' Definizione dello stream che unisce memoria e decifratura
				Dim cryptoStream As New CryptoStream(memoryStream, decryptor, cryptoStreamMode.Read)

				' Definzine sequenza binaria per il testo decifrato
				Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}

				' Inizio decifratura dall' array binario cifrato
				Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

				' Chiusura degli stream
				memoryStream.Close()
				cryptoStream.Close()

				' Conversione del testo decifrato in testo in chiaro prendendo il numero giusto di byte dall' array
				Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

				' Restituizione del testo chiaro
				Return plainText
			Catch
				Return ""
			End Try
		End Function
	End Class
End Module
