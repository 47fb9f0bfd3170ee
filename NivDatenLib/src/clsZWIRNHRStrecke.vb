''' <summary>
''' A forward run with its back run. DiffDh (WS) and the permitted limits are in 1/10 mm.
''' </summary>
Public Class clsZWIRNHRStrecke
    Public Property AP As String
    Public Property EP As String
    Public Property Hin As clsZWIRNStrecke
    ''' <summary>Nothing without a back run.</summary>
    Public Property Rueck As clsZWIRNStrecke
    ''' <summary>1 forward run only, 2 forward and back run.</summary>
    Public Property hr As Integer = 1
    Public Property Weg As Double
    ''' <summary>Mean height difference in m.</summary>
    Public Property Dh As Double
    ''' <summary>Forward plus back dh in 1/10 mm (WS).</summary>
    Public Property DiffDh As Double
    Public Property ErlDiffdHU As Double
    Public Property ErlDiffdHO As Double
    ''' <summary>True when the permitted limits are unknown.</summary>
    Public Property ErlDiffNo As Boolean
    ''' <summary>Index of the correction state that the run reached.</summary>
    Public Property IdxKorrStand As Integer
    ''' <summary>False for the runs that were joined across auxiliary points.</summary>
    Public Property NonAkt As Boolean = True
    ''' <summary>Class of WS within the limits from the last accuracy pass (1, 2 or 3).</summary>
    Public Property ErrHaelfte As Integer

    Public ReadOnly Property Genau() As Integer
        Get
            Return Hin.Genau
        End Get
    End Property
End Class

Public Class clsZWIRNHRStrecken
    Private mListe As New List(Of clsZWIRNHRStrecke)

    Public Property AktStrecke As clsZWIRNHRStrecke

    Public ReadOnly Property Count() As Integer
        Get
            Return mListe.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsZWIRNHRStrecke
        Get
            Return mListe(index)
        End Get
    End Property

    Public Sub Add(ByVal strecke As clsZWIRNHRStrecke)
        mListe.Add(strecke)
    End Sub

    ''' <summary>
    ''' The runs whose forward run belongs to the line, or Nothing.
    ''' </summary>
    Public Function GetStreckenByNrLinie(ByVal NrLinie As String) As clsZWIRNHRStrecken
        Dim pret As New clsZWIRNHRStrecken
        For Each s As clsZWIRNHRStrecke In mListe
            If s.Hin.LinieS = NrLinie Then pret.Add(s)
        Next
        If pret.Count = 0 Then Return Nothing
        Return pret
    End Function

    Public Function GetStreckenHin() As clsZWIRNStrecken
        Dim pret As New clsZWIRNStrecken
        For Each s As clsZWIRNHRStrecke In mListe
            pret.Add(s.Hin)
        Next
        Return pret
    End Function

    Public Function FindNearestStrecke(ByVal y As Double, ByVal x As Double, ByVal dmin As Double) As clsZWIRNHRStrecke
        Dim hin As clsZWIRNStrecke = GetStreckenHin().FindNearestStrecke(y, x, dmin)
        Return mListe.Find(Function(s) s.Hin Is hin)
    End Function

    Public Function GetMittelpunkt(ByRef y As Double, ByRef x As Double) As Boolean
        Return GetStreckenHin().GetMittelpunkt(y, x)
    End Function
End Class

''' <summary>
''' A run joined across auxiliary points: StrIdx holds the indices into HRStrecken of its
''' component runs, in the order of the chain from AP to EP.
''' </summary>
Public Class clsZWIRNHPStrecke
    Public Property AP As String
    Public Property EP As String
    Public Property StrIdx As New List(Of Integer)
End Class
