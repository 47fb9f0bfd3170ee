Imports System.Data.OleDb
Imports FB712EngToolsLib

''' <summary>
''' A levelling staff: number, type (text and key) and whether it has a small and a large
''' graduation (KlGr).
''' </summary>
Public Class clsLatte
    Public Property Nr As String = ""
    Public Property Typ As String = ""
    Public Property KeyTyp As Integer
    Public Property KlGr As Boolean
End Class

''' <summary>
''' Calibration values of one graduation as given: temperature in degrees Celsius, mean staff-metre
''' correction in micrometres per metre and graduation (zero point) correction in micrometres.
''' An empty text means not given.
''' </summary>
Public Class clsKalTeilung
    Public Property Temperatur As String = ""
    Public Property Lattenmeter As String = ""
    Public Property Teilstrich As String = ""
End Class

''' <summary>
''' One calibration of a staff, from a calibration file or the key database. KoeffWert is the
''' thermal expansion coefficient in 10^-7 per degree, KoeffArt "P" (pauschal) or "I"
''' (individuell). Used marks the calibrations that the evaluation run applied.
''' </summary>
Public Class clsKalLatte
    Public Property Latte As New clsLatte
    Public Property Used As Boolean
    Public Property FileKal As String = ""
    Public Property Eichstelle As String = ""
    ''' <summary>dd.mm.yyyy</summary>
    Public Property Datum As String = ""
    Public Property Key As String = ""
    Public Property KoeffWert As String = ""
    Public Property KoeffArt As String = ""
    Public Property KalTKl As New clsKalTeilung
    Public Property KalTGr As New clsKalTeilung

    ''' <summary>yyyymmdd, so that text order is date order.</summary>
    Public ReadOnly Property DatumToSort() As String
        Get
            Return Mid(Datum, 7, 4) & Mid(Datum, 4, 2) & Mid(Datum, 1, 2)
        End Get
    End Property

    ''' <summary>
    ''' Sets one value by its name in the calibration file; False for an unknown name.
    ''' </summary>
    Public Function SetWert(ByVal name As String, ByVal wert As String) As Boolean
        wert = wert.Trim()
        Select Case name.Trim().ToUpper()
            Case "NR" : Latte.Nr = wert
            Case "TYP" : Latte.Typ = wert
            Case "KEYTYP" : Latte.KeyTyp = Integer.Parse(wert)
            Case "KLGR" : Latte.KlGr = (wert = "1")
            Case "EICHSTELLE" : Eichstelle = wert
            Case "DATUM" : Datum = Date.ParseExact(wert, "dd.MM.yyyy", Nothing).ToString("dd.MM.yyyy")
            Case "KOEFFWERT" : KoeffWert = wert
            Case "KOEFFART" : KoeffArt = wert
            Case "TEMPKL" : KalTKl.Temperatur = wert
            Case "LATTENMETERKL" : KalTKl.Lattenmeter = wert
            Case "TEILSTRICHKL" : KalTKl.Teilstrich = wert
            Case "TEMPGR" : KalTGr.Temperatur = wert
            Case "LATTENMETERGR" : KalTGr.Lattenmeter = wert
            Case "TEILSTRICHGR" : KalTGr.Teilstrich = wert
            Case Else : Return False
        End Select
        Return True
    End Function
End Class

''' <summary>
''' The staff calibrations: one file each (*.kal, lines "Name=Wert") in the calibration folder, or
''' the rows of the table KALIBRIERUNG of the key database, whose columns carry the same names;
''' then Conn is its connection.
''' </summary>
Public Class clsKalsLatten
    Private mListe As New List(Of clsKalLatte)

    Public Property Conn As OleDbConnection

    Public ReadOnly Property Count() As Integer
        Get
            Return mListe.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsKalLatte
        Get
            Return mListe(index)
        End Get
    End Property

    ''' <summary>
    ''' Reads every calibration file of the folder. Returns Nothing, or the malformed lines with
    ''' file and line number; a file with an error is left out.
    ''' </summary>
    Public Function ReadDir(ByVal folder As String) As clsErrCol
        Dim err As New clsErrCol
        err.Name = "Fehler beim Lesen der Kalibrierdateien"
        For Each file As String In System.IO.Directory.GetFiles(folder, "*.kal").OrderBy(Function(f) f)
            Dim kal As New clsKalLatte With {.FileKal = file, .Key = System.IO.Path.GetFileName(file)}
            Dim errKal As clsErrCol = LeseDatei(file, "",
                Sub(zl)
                    Dim i As Integer = zl.IndexOf("="c)
                    If i < 0 OrElse Not kal.SetWert(zl.Substring(0, i), zl.Substring(i + 1)) Then Throw New FormatException()
                End Sub)
            For i As Integer = 0 To If(errKal Is Nothing, 0, errKal.Count) - 1
                err.AddString(kal.Key & " " & CStr(errKal(i)))
            Next
            If errKal Is Nothing Then mListe.Add(kal)
        Next
        If err.Count = 0 Then Return Nothing
        Return err
    End Function

    Public Function ReadDB(ByVal pConn As OleDbConnection) As clsErrCol
        Try
            Conn = pConn
            Using rd As OleDbDataReader = New OleDbCommand("SELECT * FROM KALIBRIERUNG", pConn).ExecuteReader()
                While rd.Read()
                    Dim kal As New clsKalLatte
                    For i As Integer = 0 To rd.FieldCount - 1
                        kal.SetWert(rd.GetName(i), CStr(rd(i)))
                    Next
                    kal.Key = kal.Latte.Nr & "_" & kal.Latte.KeyTyp & "_" & kal.DatumToSort
                    mListe.Add(kal)
                End While
            End Using
            Return Nothing
        Catch ex As Exception
            Dim err As New clsErrCol
            err.Name = "Fehler beim Lesen der Kalibrierdaten aus der Datenbank"
            err.AddString(ex.Message)
            Return err
        End Try
    End Function
End Class
