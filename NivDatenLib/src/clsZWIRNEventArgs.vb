''' <summary>
''' Message from a ZWIRN window to its parent; Id names the request.
''' </summary>
Public Class clsZWIRNEventArgs
    Inherits EventArgs

    Private mId As Integer

    Public Property Id() As Integer
        Get
            Return mId
        End Get
        Set(ByVal Value As Integer)
            mId = Value
        End Set
    End Property
End Class

Public Delegate Sub ZWIRNEventHandler(ByVal sender As Object, ByVal e As clsZWIRNEventArgs)

Public Class cNivEnum
    ''' <summary>
    ''' Levelling method as kept in Genau; Trigo needs no back run.
    ''' </summary>
    Public Enum eStNivVerfahren
        Trigo = 8
    End Enum
End Class
