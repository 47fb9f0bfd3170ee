Imports System.Data.OleDb
Imports FB712EngToolsLib

''' <summary>
''' An entry of the list of offices (Stellen): key and name.
''' </summary>
Public Class clsNivSTabSatz
    Public Property Kenn As Integer
    Public Property Bez As String
End Class

''' <summary>
''' The key table that decodes the keys of the raw data. Records (one a line, fields separated by
''' ";", or one table each in the key database with the columns in this order):
''' STELLE;Kenn;Bez - BEOB;Kenn;Name;Stelle - INSTRTYP;TypNr;Bez - INSTR;Kenn;TypNr;Nr -
''' LATTENTYP;KeyTyp;Bez - LATTEN;Kenn;Nr1;KeyTyp1;Nr2;KeyTyp2. An unknown key reads "n.b.".
''' </summary>
Public Class clsNivSchlTab
    Public Const NB As String = "n.b."
    Private Shared ReadOnly mArten As New Dictionary(Of String, Integer) From {
        {"STELLE", 1}, {"BEOB", 2}, {"INSTRTYP", 1}, {"INSTR", 2}, {"LATTENTYP", 1}, {"LATTEN", 4}}
    Private mTab As New Dictionary(Of String, Dictionary(Of Integer, String()))
    Private mStellen As New SortedList

    Public ReadOnly Property TabStellen() As SortedList
        Get
            Return mStellen
        End Get
    End Property

    Private Sub AddSatz(ByVal f() As String)
        Dim art As String = f(0).Trim().ToUpper()
        If Not mArten.ContainsKey(art) OrElse f.Length <> mArten(art) + 2 Then Throw New FormatException()
        Dim kenn As Integer = Integer.Parse(f(1))
        If Not mTab.ContainsKey(art) Then mTab(art) = New Dictionary(Of Integer, String())
        mTab(art)(kenn) = f.Skip(2).Select(Function(s) s.Trim()).ToArray()
        If art = "STELLE" Then mStellen(kenn) = New clsNivSTabSatz With {.Kenn = kenn, .Bez = f(2).Trim()}
    End Sub

    ''' <summary>
    ''' Reads the key table file. Returns Nothing, or the malformed lines with their numbers.
    ''' </summary>
    Public Function ReadFile(ByVal file As String) As clsErrCol
        Return LeseDatei(file, "Fehler beim Lesen der Schlüsseltabelle " & file, Sub(zl) AddSatz(zl.Split(";"c)))
    End Function

    ''' <summary>
    ''' Reads the same records from the tables of the key database (Access, through Microsoft's
    ''' ACE OLE DB provider, which exists on Windows only).
    ''' </summary>
    Public Function ReadDB(ByVal conn As OleDbConnection) As clsErrCol
        Try
            For Each art As String In mArten.Keys
                Using rd As OleDbDataReader = New OleDbCommand("SELECT * FROM " & art, conn).ExecuteReader()
                    While rd.Read()
                        Dim f As New List(Of String) From {art}
                        For i As Integer = 0 To mArten(art)
                            f.Add(CStr(rd(i)))
                        Next
                        AddSatz(f.ToArray())
                    End While
                End Using
            Next
            Return Nothing
        Catch ex As Exception
            Dim err As New clsErrCol
            err.Name = "Fehler beim Lesen der Schlüsseldatenbank"
            err.AddString(ex.Message)
            Return err
        End Try
    End Function

    Private Function Feld(ByVal art As String, ByVal kenn As Integer, ByVal idx As Integer) As String
        If mTab.ContainsKey(art) AndAlso mTab(art).ContainsKey(kenn) Then Return mTab(art)(kenn)(idx)
        Return NB
    End Function

    Public Function GetStelle(ByVal kenn As Integer) As String
        Return Feld("STELLE", kenn, 0)
    End Function

    Public Function GetStelleByBeob(ByVal beob As Integer) As String
        Return GetStelle(CInt(Val(Feld("BEOB", beob, 1))))
    End Function

    Public Function GetBeob(ByVal beob As Integer) As String
        Return Feld("BEOB", beob, 0)
    End Function

    Public Function GetInstrTypNr(ByVal instr As Integer) As Integer
        Return CInt(Val(Feld("INSTR", instr, 0)))
    End Function

    Public Function GetInstrTyp(ByVal typnr As Integer) As String
        Return Feld("INSTRTYP", typnr, 0)
    End Function

    Public Function GetInstrNr(ByVal instr As Integer) As String
        Return Feld("INSTR", instr, 1)
    End Function

    Public Function GetLatte1Nr(ByVal latten As Integer) As String
        Return Feld("LATTEN", latten, 0)
    End Function

    Public Function GetLatte2Nr(ByVal latten As Integer) As String
        Return Feld("LATTEN", latten, 2)
    End Function

    ''' <summary>
    ''' Type key of staff 1 or 2 of the pair.
    ''' </summary>
    Public Function GetLatteKeyTyp(ByVal latten As Integer, ByVal nrLatte As Integer) As Integer
        Return CInt(Val(Feld("LATTEN", latten, 2 * nrLatte - 1)))
    End Function

    Public Function GetLatte1Typ(ByVal latten As Integer) As String
        Return Feld("LATTENTYP", GetLatteKeyTyp(latten, 1), 0)
    End Function

    Public Function GetLatte2Typ(ByVal latten As Integer) As String
        Return Feld("LATTENTYP", GetLatteKeyTyp(latten, 2), 0)
    End Function

    ''' <summary>
    ''' Decodes the air temperature: 0 to 49 are degrees above zero, 51 to 99 are 1 to 49 degrees
    ''' below zero, 50 means none and gives 0.
    ''' </summary>
    Public Shared Function GetRealTemp(ByVal code As Integer) As Integer
        If code > 50 Then Return 50 - code
        If code = 50 Then Return 0
        Return code
    End Function

    Public Shared Function GetAblFolge(ByVal code As Integer) As String
        Select Case code
            Case 1 : Return "RVVR"
            Case 2 : Return "RRVV"
            Case 3 : Return "RV"
        End Select
        Return NB
    End Function

    Public Shared Function GetGenau(ByVal code As Integer) As String
        Select Case code
            Case 1 To 4 : Return code & ". Ordnung"
            Case cNivEnum.eStNivVerfahren.Trigo : Return "Trigonometrisch"
        End Select
        Return NB
    End Function
End Class
