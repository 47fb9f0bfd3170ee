Imports System.Globalization
Imports FB712EngToolsLib

''' <summary>
''' A point of the point file: its 11-character key and coordinates (YM east, XM north) in m.
''' </summary>
Public Class clsZWIRNPunkt
    Public Property PKZ As String
    Public Property YM As Double
    Public Property XM As Double

    Public Function GetDistanz(ByVal y As Double, ByVal x As Double) As Double
        Return Math.Sqrt((YM - y) ^ 2 + (XM - x) ^ 2)
    End Function
End Class

''' <summary>
''' The points of a point file by key. AktPunkt is the point chosen in a view.
''' </summary>
Public Class clsZWIRNPunktdaten
    Private mListe As New SortedList(Of String, clsZWIRNPunkt)

    Public Property AktPunkt As clsZWIRNPunkt

    Public ReadOnly Property Count() As Integer
        Get
            Return mListe.Count
        End Get
    End Property

    ''' <summary>
    ''' The point with the 11-character key, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal PKZ As String) As clsZWIRNPunkt
        Get
            Dim p As clsZWIRNPunkt = Nothing
            mListe.TryGetValue(PKZ, p)
            Return p
        End Get
    End Property

    Public Function GetPunkte() As IList(Of clsZWIRNPunkt)
        Return mListe.Values
    End Function

    ''' <summary>
    ''' Reads the point file: one point a line, "key;Y;X" with the 11-character key. Empty lines
    ''' and lines starting with # are skipped. Returns Nothing, or the malformed lines with their
    ''' numbers.
    ''' </summary>
    Public Function ReadFile(ByVal file As String) As clsErrCol
        Return LeseDatei(file, "Fehler beim Lesen der Punktdatei " & file,
            Sub(zl)
                Dim f() As String = zl.Split(";"c)
                If f.Length <> 3 OrElse f(0).Trim().Length <> 11 Then Throw New FormatException()
                Dim p As New clsZWIRNPunkt
                p.PKZ = f(0).Trim()
                p.YM = Double.Parse(f(1), CultureInfo.InvariantCulture)
                p.XM = Double.Parse(f(2), CultureInfo.InvariantCulture)
                mListe(p.PKZ) = p
            End Sub)
    End Function

    ''' <summary>
    ''' The first point whose key starts with the 10-character number, or Nothing.
    ''' </summary>
    Public Function GetByPKZOnly(ByVal PKZ As String) As clsZWIRNPunkt
        For Each p As clsZWIRNPunkt In mListe.Values
            If p.PKZ.StartsWith(PKZ) Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The point nearest to (y, x) within dmin, or Nothing.
    ''' </summary>
    Public Function GetNearestPunkt(ByVal y As Double, ByVal x As Double, ByVal dmin As Double) As clsZWIRNPunkt
        Dim pret As clsZWIRNPunkt = Nothing
        For Each p As clsZWIRNPunkt In mListe.Values
            If p.GetDistanz(y, x) <= dmin Then
                dmin = p.GetDistanz(y, x)
                pret = p
            End If
        Next
        Return pret
    End Function

    Public Sub GetMinMaxYX(ByRef minY As Double, ByRef minX As Double, ByRef maxY As Double, ByRef maxX As Double)
        minY = mListe.Values.Min(Function(p) p.YM)
        maxY = mListe.Values.Max(Function(p) p.YM)
        minX = mListe.Values.Min(Function(p) p.XM)
        maxX = mListe.Values.Max(Function(p) p.XM)
    End Sub
End Class
