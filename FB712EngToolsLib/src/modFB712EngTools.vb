Imports System.Globalization

''' <summary>
''' Formatting and small helpers shared by the forms and protocols.
''' </summary>
Public Module modFB712EngTools

    ''' <summary>
    ''' Formats a number with a Visual Basic mask ("###0.00000", "00000", ...) and a decimal point
    ''' whatever the culture. A text that is no number comes back unchanged.
    ''' </summary>
    Public Function Format2(ByVal wert As Object, ByVal maske As String) As String
        If Not IsNumeric(wert) Then Return CStr(wert)
        Return CDbl(wert).ToString(maske, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Pads the text on the left to the column width.
    ''' </summary>
    Public Function FormatStr(ByVal wert As Object, ByVal breite As Integer) As String
        Return CStr(wert).PadLeft(breite)
    End Function

    ''' <summary>
    ''' Splits the text at the separator into its trimmed tokens.
    ''' </summary>
    Public Function TokensToArrayList2(ByVal text As String, ByVal trenner As String) As ArrayList
        Dim list As New ArrayList
        For Each t As String In text.Split(New String() {trenner}, StringSplitOptions.None)
            list.Add(t.Trim())
        Next
        Return list
    End Function

    ''' <summary>
    ''' Shows the collection's name and lines to the user.
    ''' </summary>
    Public Sub ShowErrCol(ByVal errcol As clsErrCol)
        If errcol Is Nothing Then Exit Sub
        MsgBox(errcol.GetStringAll(), MsgBoxStyle.Exclamation, errcol.Name)
    End Sub
End Module
