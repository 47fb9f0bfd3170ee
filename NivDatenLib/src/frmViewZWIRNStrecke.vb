''' <summary>
''' Info dialog of the single runs between two points, one row a run. "In Karte zeigen" raises
''' ViewGrafikEvent with message 3 (the current run) and closes the dialog.
''' </summary>
Public Class frmViewZWIRNStrecke
    Public Event ViewGrafikEvent As FB712EngToolsLib.ViewGrafikEventHandler

    Private mStrecken As clsZWIRNStrecken

    Public Property Strecken() As clsZWIRNStrecken
        Get
            Return mStrecken
        End Get
        Set(ByVal Value As clsZWIRNStrecken)
            mStrecken = Value
        End Set
    End Property

    ''' <summary>
    ''' A point key as the protocol writes it: 10 characters of number, "/", the last character.
    ''' </summary>
    Friend Shared Function PKZText(ByVal PKZ As String) As String
        Return Mid(PKZ, 1, 10) & "/" & Mid(PKZ, 11, 1)
    End Function

    ''' <summary>
    ''' ddmmyyyy as dd.mm.yyyy.
    ''' </summary>
    Friend Shared Function DatumText(ByVal Datum As String) As String
        Return Mid(Datum, 1, 2) & "." & Mid(Datum, 3, 2) & "." & Mid(Datum, 5)
    End Function

    Private Sub frmViewZWIRNStrecke_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        For Each t As String In {"AP", "EP", "Dh [m]", "Weg [m]", "Linie", "Datum", "Zeit", "Genauigkeit", "Art"}
            lvwStrecken.Columns.Add(t, 80)
        Next
        For i As Integer = 0 To mStrecken.Count - 1
            Dim s As clsZWIRNStrecke = mStrecken(i)
            lvwStrecken.Items.Add(New ListViewItem(New String() {PKZText(s.AP), PKZText(s.EP), Format(s.Dh, "0.00000"),
                Format(s.Weg, "0"), s.LinieS, DatumText(s.Datum), Mid(s.ZeitB, 1, 2) & ":" & Mid(s.ZeitB, 3),
                clsNivSchlTab.GetGenau(s.Genau), CStr(s.Art_Msg)}))
        Next
    End Sub

    Private Sub cmdGrafik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrafik.Click
        RaiseEvent ViewGrafikEvent(Me, 3)
        Me.Close()
    End Sub
End Class
