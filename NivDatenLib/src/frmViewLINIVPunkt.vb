''' <summary>
''' Info dialog of a point: key, Y and X; the map button asks for the current point (message 5).
''' </summary>
Public Class frmViewLINIVPunkt
    Inherits frmViewInfo

    Private mPunkt As clsZWIRNPunkt

    Public Property PunktInfo() As clsZWIRNPunkt
        Get
            Return mPunkt
        End Get
        Set(ByVal Value As clsZWIRNPunkt)
            mPunkt = Value
        End Set
    End Property

    Public Sub New()
        mMsg = 5
    End Sub

    Private Sub frmViewLINIVPunkt_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddZeile("Punkt", PKZText(mPunkt.PKZ))
        AddZeile("Y [m]", Format(mPunkt.YM, "0.000"))
        AddZeile("X [m]", Format(mPunkt.XM, "0.000"))
    End Sub
End Class
