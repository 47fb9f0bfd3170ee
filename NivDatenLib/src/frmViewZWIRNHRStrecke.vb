''' <summary>
''' Info dialog of a forward run with its back run; the map button asks for the current run
''' (message 3).
''' </summary>
Public Class frmViewZWIRNHRStrecke
    Inherits frmViewInfo

    Private mStrecke As clsZWIRNHRStrecke

    Public Property Strecke() As clsZWIRNHRStrecke
        Get
            Return mStrecke
        End Get
        Set(ByVal Value As clsZWIRNHRStrecke)
            mStrecke = Value
        End Set
    End Property

    Public Sub New()
        mMsg = 3
        Text = "Streckeninfo"
        ClientSize = New Size(360, 420)
        colWert.Width = 166
    End Sub

    ''' <summary>
    ''' Limits read "unbekannt" when ErlDiffNo; the back run's rows appear only when there is one.
    ''' </summary>
    Private Sub frmViewZWIRNHRStrecke_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With mStrecke
            AddZeile("AP", PKZText(.AP))
            AddZeile("EP", PKZText(.EP))
            AddZeile("hr", .hr)
            AddZeile("Dh [m]", Format(.Dh, "0.00000"))
            AddZeile("Weg [m]", Format(.Weg, "0"))
            AddZeile("WS [1/10 mm]", Format(.DiffDh, "0"))
            AddZeile("zul. WS unten [1/10 mm]", If(.ErlDiffNo, "unbekannt", Format(.ErlDiffdHU, "0")))
            AddZeile("zul. WS oben [1/10 mm]", If(.ErlDiffNo, "unbekannt", Format(.ErlDiffdHO, "0")))
        End With
        For Each s As clsZWIRNStrecke In {mStrecke.Hin, mStrecke.Rueck}
            If s Is Nothing Then Continue For
            Dim t As String = If(s Is mStrecke.Hin, "Hin: ", "Rück: ")
            AddZeile(t & "Dh [m]", Format(s.Dh, "0.00000"))
            AddZeile(t & "Weg [m]", Format(s.Weg, "0"))
            AddZeile(t & "Linie", s.LinieS)
            AddZeile(t & "Datum", DatumText(s.Datum))
            AddZeile(t & "Genauigkeit", clsNivSchlTab.GetGenau(s.Genau))
        Next
    End Sub
End Class
