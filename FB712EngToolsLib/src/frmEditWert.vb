''' <summary>
''' Small dialog asking for one value. The caller sets the caption through Text and reads Wert
''' after DialogResult.OK.
''' </summary>
Public Class frmEditWert

    Public Property Wert() As String
        Get
            Return txtWert.Text
        End Get
        Set(ByVal Value As String)
            txtWert.Text = Value
        End Set
    End Property
End Class
