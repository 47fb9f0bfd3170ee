''' <summary>
''' One staff of a staff pair in use and the calibration chosen for it.
''' </summary>
Public Class clsZWIRNKalLatte
    Public Enum enuKalUse
        Automatisch = 0
        Manuell = 1
        Keine = 2
    End Enum

    Public Property NrLatte As String
    Public Property TypLatte As Integer
    Public Property KalUse As enuKalUse = enuKalUse.Automatisch
    ''' <summary>The calibration chosen by hand (KalUse Manuell).</summary>
    Public Property KalLatte As clsKalLatte
End Class

''' <summary>
''' A staff pair of the raw data (Key is its key in the key table) with its two staffs.
''' </summary>
Public Class clsZWIRNKalPaar
    Public Property Key As String
    Public Property Latte1 As New clsZWIRNKalLatte
    Public Property Latte2 As New clsZWIRNKalLatte
End Class
