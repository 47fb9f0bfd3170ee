''' <summary>
''' Info dialog of a point: key, Y and X. "In Karte zeigen" raises ViewGrafikEvent with message 5
''' (the current point) and closes the dialog.
''' </summary>
Public Class frmViewLINIVPunkt
    Public Event ViewGrafikEvent As FB712EngToolsLib.ViewGrafikEventHandler

    Private mPunkt As clsZWIRNPunkt

    Public Property PunktInfo() As clsZWIRNPunkt
        Get
            Return mPunkt
        End Get
        Set(ByVal Value As clsZWIRNPunkt)
            mPunkt = Value
        End Set
    End Property

    Private Sub frmViewLINIVPunkt_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lvwInfo.Items.Add("Punkt").SubItems.Add(frmViewZWIRNStrecke.PKZText(mPunkt.PKZ))
        lvwInfo.Items.Add("Y [m]").SubItems.Add(Format(mPunkt.YM, "0.000"))
        lvwInfo.Items.Add("X [m]").SubItems.Add(Format(mPunkt.XM, "0.000"))
    End Sub

    Private Sub cmdGrafik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrafik.Click
        RaiseEvent ViewGrafikEvent(Me, 5)
        Me.Close()
    End Sub
End Class
