''' <summary>
''' Base of the info dialogs: a list of values and the buttons "In Karte zeigen", which raises
''' ViewGrafikEvent with the dialog's message (mMsg) and closes the dialog, and "Schließen".
''' </summary>
Public Class frmViewInfo
    Public Event ViewGrafikEvent As FB712EngToolsLib.ViewGrafikEventHandler

    ''' <summary>Message for the map: 3 the current run, 5 the current point.</summary>
    Protected mMsg As Integer

    ''' <summary>
    ''' A point key as the protocol writes it: 10 characters of number, "/", the last character.
    ''' </summary>
    Protected Shared Function PKZText(ByVal PKZ As String) As String
        Return Mid(PKZ, 1, 10) & "/" & Mid(PKZ, 11, 1)
    End Function

    ''' <summary>
    ''' ddmmyyyy as dd.mm.yyyy.
    ''' </summary>
    Protected Shared Function DatumText(ByVal Datum As String) As String
        Return Mid(Datum, 1, 2) & "." & Mid(Datum, 3, 2) & "." & Mid(Datum, 5)
    End Function

    Protected Sub AddZeile(ByVal name As String, ByVal wert As String)
        lvwInfo.Items.Add(name).SubItems.Add(wert)
    End Sub

    Private Sub cmdGrafik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrafik.Click
        RaiseEvent ViewGrafikEvent(Me, mMsg)
        Me.Close()
    End Sub
End Class
