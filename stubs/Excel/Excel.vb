' Stand-in per Excel (stubs/): non è Excel. Tiene le celle che riceve e, a ogni scrittura, salva il
' foglio nel file aperto come righe separate da tabulazioni (le formule come testo), perché il
' risultato si possa leggere. Ha solo i membri che Form1 e Form3 chiamano.
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' L'applicazione che CreateObject("Excel.Application") crea.
''' </summary>
<ProgId("Excel.Application")>
Public Class Application
    Public Property Visible As Boolean
    Public Property ActiveCell As Range
    Public ReadOnly Property Workbooks As New Workbooks(Me)
End Class

Public Class Workbooks
    Private ReadOnly applicazione As Application

    Friend Sub New(ByVal app As Application)
        applicazione = app
    End Sub

    ''' <summary>
    ''' Apre il file e carica nel foglio le righe che contiene già.
    ''' </summary>
    Public Function Open(ByVal Filename As String) As Workbook
        Return New Workbook(New Worksheet(applicazione, Filename))
    End Function
End Class

Public Class Workbook
    Public ReadOnly Property ActiveSheet As Worksheet

    Friend Sub New(ByVal foglio As Worksheet)
        ActiveSheet = foglio
    End Sub
End Class

Public Class Worksheet
    Friend ReadOnly applicazione As Application
    Private ReadOnly percorso As String
    Private ReadOnly celle As New Dictionary(Of String, Object)
    Private righe As Integer
    Private colonne As Integer

    Friend Sub New(ByVal app As Application, ByVal nomeFile As String)
        applicazione = app
        percorso = nomeFile
        If File.Exists(nomeFile) Then
            Dim r As Integer = 0
            For Each linea As String In File.ReadAllLines(nomeFile)
                r = r + 1
                Dim campi() As String = linea.Split(ControlChars.Tab)
                For c As Integer = 0 To UBound(campi)
                    If campi(c) <> "" Then Imposta(r, c + 1, campi(c))
                Next
            Next
        End If
    End Sub

    Public ReadOnly Property Cells(ByVal riga As Integer, ByVal colonna As Integer) As Range
        Get
            Return New Range(Me, riga, colonna)
        End Get
    End Property

    Friend Function Leggi(ByVal riga As Integer, ByVal colonna As Integer) As Object
        Dim valore As Object = Nothing
        celle.TryGetValue(riga & "," & colonna, valore)
        Return valore
    End Function

    Friend Sub Imposta(ByVal riga As Integer, ByVal colonna As Integer, ByVal valore As Object)
        celle(riga & "," & colonna) = valore
        righe = Math.Max(righe, riga)
        colonne = Math.Max(colonne, colonna)
    End Sub

    Friend Sub Salva()
        Dim testo As New System.Text.StringBuilder
        For r As Integer = 1 To righe
            Dim campi(colonne - 1) As String
            For c As Integer = 1 To colonne
                campi(c - 1) = Convert.ToString(Leggi(r, c))
            Next
            testo.AppendLine(String.Join(ControlChars.Tab, campi))
        Next
        File.WriteAllText(percorso, testo.ToString)
    End Sub
End Class

''' <summary>
''' Una cella del foglio.
''' </summary>
Public Class Range
    Private ReadOnly foglio As Worksheet
    Private ReadOnly riga As Integer
    Private ReadOnly colonna As Integer

    Friend Sub New(ByVal ws As Worksheet, ByVal r As Integer, ByVal c As Integer)
        foglio = ws
        riga = r
        colonna = c
    End Sub

    Public Property Value As Object
        Get
            Return foglio.Leggi(riga, colonna)
        End Get
        Set(ByVal valore As Object)
            foglio.Imposta(riga, colonna, valore)
            foglio.Salva()
        End Set
    End Property

    Public Property FormulaR1C1 As Object
        Get
            Return Value
        End Get
        Set(ByVal formula As Object)
            Value = formula
        End Set
    End Property

    Public Sub [Select]()
        foglio.applicazione.ActiveCell = Me
    End Sub
End Class
