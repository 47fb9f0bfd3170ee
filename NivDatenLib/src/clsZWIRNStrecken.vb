Imports System.Globalization
Imports FB712EngToolsLib

''' <summary>
''' The runs of a ZWIRN raw data file in file order. AktStrecke is the run chosen in a view.
''' </summary>
Public Class clsZWIRNStrecken
    Private mListe As New List(Of clsZWIRNStrecke)

    Public Property AktStrecke As clsZWIRNStrecke

    Public ReadOnly Property Count() As Integer
        Get
            Return mListe.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsZWIRNStrecke
        Get
            Return mListe(index)
        End Get
    End Property

    Public Sub Add(ByVal strecke As clsZWIRNStrecke)
        mListe.Add(strecke)
    End Sub

    ''' <summary>
    ''' Reads the raw data file: one run a line, fields separated by ";" in the order AP; EP; Dh;
    ''' Weg; Anz_Aufst; LinieS; Genau; Art_Msg; Datum; ZeitB; Lu_Temp; Latten; Instr; Beob; Arb_Nr;
    ''' HRAbbr; La_Stand; AblFolge. Empty lines and lines starting with # are skipped. Returns
    ''' Nothing, or the malformed lines with their numbers.
    ''' </summary>
    Public Function ReadFile(ByVal file As String) As clsErrCol
        Return LeseDatei(file, "Fehler beim Lesen der ZWIRN-Datei " & file,
            Sub(zl)
                Dim f() As String = zl.Split(";"c)
                If f.Length <> 18 OrElse f(0).Trim().Length <> 11 OrElse f(1).Trim().Length <> 11 Then Throw New FormatException()
                Dim s As New clsZWIRNStrecke
                s.AP = f(0).Trim()
                s.EP = f(1).Trim()
                s.Dh = Double.Parse(f(2), CultureInfo.InvariantCulture)
                s.Weg = Double.Parse(f(3), CultureInfo.InvariantCulture)
                s.Anz_Aufst = Integer.Parse(f(4))
                s.LinieS = f(5).Trim()
                s.Genau = Integer.Parse(f(6))
                s.Art_Msg = Integer.Parse(f(7))
                s.Datum = f(8).Trim()
                s.ZeitB = f(9).Trim()
                s.Lu_Temp = Integer.Parse(f(10))
                s.Latten = Integer.Parse(f(11))
                s.Instr = Integer.Parse(f(12))
                s.Beob = Integer.Parse(f(13))
                s.Arb_Nr = f(14).Trim()
                s.HRAbbr = Integer.Parse(f(15))
                s.La_Stand = Integer.Parse(f(16))
                s.AblFolge = Integer.Parse(f(17))
                s.dhV = s.Dh
                mListe.Add(s)
            End Sub)
    End Function

    ''' <summary>
    ''' The run nearest to (y, x) within dmin, or Nothing.
    ''' </summary>
    Public Function FindNearestStrecke(ByVal y As Double, ByVal x As Double, ByVal dmin As Double) As clsZWIRNStrecke
        Dim pret As clsZWIRNStrecke = Nothing
        For Each s As clsZWIRNStrecke In mListe
            Dim d As Double = s.GetDistanz(y, x)
            If d >= 0 AndAlso d <= dmin Then
                dmin = d
                pret = s
            End If
        Next
        Return pret
    End Function

    ''' <summary>
    ''' All runs between the two points, in either direction.
    ''' </summary>
    Public Function GetStreckenByAPEP(ByVal AP As String, ByVal EP As String) As clsZWIRNStrecken
        Dim pret As New clsZWIRNStrecken
        For Each s As clsZWIRNStrecke In mListe
            If (s.AP = AP AndAlso s.EP = EP) OrElse (s.AP = EP AndAlso s.EP = AP) Then pret.Add(s)
        Next
        Return pret
    End Function

    ''' <summary>
    ''' The runs of a line, or Nothing when the line has none.
    ''' </summary>
    Public Function GetStreckenByNrLinie(ByVal NrLinie As String) As clsZWIRNStrecken
        Dim pret As New clsZWIRNStrecken
        For Each s As clsZWIRNStrecke In mListe
            If s.LinieS = NrLinie Then pret.Add(s)
        Next
        If pret.Count = 0 Then Return Nothing
        Return pret
    End Function

    ''' <summary>
    ''' Mean of the midpoints of the runs that have both points; False when none has.
    ''' </summary>
    Public Function GetMittelpunkt(ByRef y As Double, ByRef x As Double) As Boolean
        Dim n As Integer = 0, sy As Double = 0, sx As Double = 0, my As Double, mx As Double
        For Each s As clsZWIRNStrecke In mListe
            If s.GetMittelpunkt(my, mx) Then
                sy += my
                sx += mx
                n += 1
            End If
        Next
        If n = 0 Then Return False
        y = sy / n
        x = sx / n
        Return True
    End Function
End Class
