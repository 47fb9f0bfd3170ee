''' <summary>
''' Info dialog of a forward run with its back run. "In Karte zeigen" raises ViewGrafikEvent with
''' message 3 (the current run) and closes the dialog.
''' </summary>
Public Class frmViewZWIRNHRStrecke
    Public Event ViewGrafikEvent As FB712EngToolsLib.ViewGrafikEventHandler

    Private mStrecke As clsZWIRNHRStrecke

    Public Property Strecke() As clsZWIRNHRStrecke
        Get
            Return mStrecke
        End Get
        Set(ByVal Value As clsZWIRNHRStrecke)
            mStrecke = Value
        End Set
    End Property

    Private Sub AddZeile(ByVal name As String, ByVal wert As String)
        lvwInfo.Items.Add(name).SubItems.Add(wert)
    End Sub

    ''' <summary>
    ''' Limits read "unbekannt" when ErlDiffNo; the back run's rows appear only when there is one.
    ''' </summary>
    Private Sub frmViewZWIRNHRStrecke_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With mStrecke
            AddZeile("AP", frmViewZWIRNStrecke.PKZText(.AP))
            AddZeile("EP", frmViewZWIRNStrecke.PKZText(.EP))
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
            AddZeile(t & "Datum", frmViewZWIRNStrecke.DatumText(s.Datum))
            AddZeile(t & "Genauigkeit", clsNivSchlTab.GetGenau(s.Genau))
        Next
    End Sub

    Private Sub cmdGrafik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrafik.Click
        RaiseEvent ViewGrafikEvent(Me, 3)
        Me.Close()
    End Sub
End Class
