''' <summary>
''' Info dialog of the single runs between two points, one row a run; the map button asks for the
''' current run (message 3).
''' </summary>
Public Class frmViewZWIRNStrecke
    Inherits frmViewInfo

    Private mStrecken As clsZWIRNStrecken

    Public Property Strecken() As clsZWIRNStrecken
        Get
            Return mStrecken
        End Get
        Set(ByVal Value As clsZWIRNStrecken)
            mStrecken = Value
        End Set
    End Property

    Public Sub New()
        mMsg = 3
        Text = "Strecken"
        ClientSize = New Size(760, 240)
    End Sub

    Private Sub frmViewZWIRNStrecke_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lvwInfo.Columns.Clear()
        For Each t As String In {"AP", "EP", "Dh [m]", "Weg [m]", "Linie", "Datum", "Zeit", "Genauigkeit", "Art"}
            lvwInfo.Columns.Add(t, 80)
        Next
        For i As Integer = 0 To mStrecken.Count - 1
            Dim s As clsZWIRNStrecke = mStrecken(i)
            lvwInfo.Items.Add(New ListViewItem(New String() {PKZText(s.AP), PKZText(s.EP), Format(s.Dh, "0.00000"),
                Format(s.Weg, "0"), s.LinieS, DatumText(s.Datum), Mid(s.ZeitB, 1, 2) & ":" & Mid(s.ZeitB, 3),
                clsNivSchlTab.GetGenau(s.Genau), CStr(s.Art_Msg)}))
        Next
    End Sub
End Class
