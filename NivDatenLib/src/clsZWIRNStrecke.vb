''' <summary>
''' Corrections of one run in m; NICHT_BESTIMMT marks a value that could not be determined.
''' </summary>
Public Class clsZWIRNVerb
    Public Const NICHT_BESTIMMT As Double = 9.99999999

    Public Property Temp As Double = NICHT_BESTIMMT
    Public Property DurchLatte As Double = NICHT_BESTIMMT
    Public Property MittLatte1 As Double = NICHT_BESTIMMT
    Public Property MittLatte2 As Double = NICHT_BESTIMMT
    Public Property MittLatte12 As Double = NICHT_BESTIMMT
    Public Property TStrich1 As Double = NICHT_BESTIMMT
    Public Property TStrich2 As Double = NICHT_BESTIMMT
    Public Property TStrich12 As Double = NICHT_BESTIMMT
End Class

''' <summary>
''' One run as measured, one line of the ZWIRN raw data file. AP and EP are 11-character point
''' keys (10 characters of number, then one).
''' </summary>
Public Class clsZWIRNStrecke
    Public Property AP As String
    Public Property EP As String
    ''' <summary>Measured height difference in m.</summary>
    Public Property Dh As Double
    ''' <summary>Length in m.</summary>
    Public Property Weg As Double
    Public Property Anz_Aufst As Integer
    Public Property LinieS As String
    Public Property Genau As Integer
    Public Property Art_Msg As Integer
    ''' <summary>ddmmyyyy</summary>
    Public Property Datum As String
    ''' <summary>hhmm</summary>
    Public Property ZeitB As String
    ''' <summary>Air temperature, coded (see clsNivSchlTab.GetRealTemp); 50 = none.</summary>
    Public Property Lu_Temp As Integer
    Public Property Latten As Integer
    Public Property Instr As Integer
    Public Property Beob As Integer
    Public Property Arb_Nr As String
    ''' <summary>9 = aborted run.</summary>
    Public Property HRAbbr As Integer
    Public Property La_Stand As Integer
    Public Property AblFolge As Integer
    Public Property Verb As New clsZWIRNVerb
    ''' <summary>Height difference in m with the corrections of the run's correction state.</summary>
    Public Property dhV As Double
    Public Property PunktA As clsZWIRNPunkt
    Public Property PunktE As clsZWIRNPunkt

    ''' <summary>
    ''' The run's header record; its values (Art_Msg, Genau, ...) are kept on the run itself.
    ''' </summary>
    Public ReadOnly Property Hd() As clsZWIRNStrecke
        Get
            Return Me
        End Get
    End Property

    Public Function Clone() As clsZWIRNStrecke
        Return CType(MemberwiseClone(), clsZWIRNStrecke)
    End Function

    ''' <summary>
    ''' Midpoint between the run's points; False when a point is missing.
    ''' </summary>
    Public Function GetMittelpunkt(ByRef y As Double, ByRef x As Double) As Boolean
        If PunktA Is Nothing OrElse PunktE Is Nothing Then Return False
        y = (PunktA.YM + PunktE.YM) / 2
        x = (PunktA.XM + PunktE.XM) / 2
        Return True
    End Function

    ''' <summary>
    ''' Distance of (y, x) from the line between the run's points; -1 when a point is missing.
    ''' </summary>
    Public Function GetDistanz(ByVal y As Double, ByVal x As Double) As Double
        If PunktA Is Nothing OrElse PunktE Is Nothing Then Return -1
        Dim dy As Double = PunktE.YM - PunktA.YM, dx As Double = PunktE.XM - PunktA.XM
        Dim t As Double = 0
        If dy <> 0 OrElse dx <> 0 Then
            t = Math.Max(0, Math.Min(1, ((y - PunktA.YM) * dy + (x - PunktA.XM) * dx) / (dy * dy + dx * dx)))
        End If
        Return Math.Sqrt((PunktA.YM + t * dy - y) ^ 2 + (PunktA.XM + t * dx - x) ^ 2)
    End Function
End Class
