''' <summary>
''' Summaries of the raw data for the protocol.
''' </summary>
Public Module modZWIRNDaten

    ''' <summary>
    ''' Hands each line of the file that is neither empty nor starts with # to lies. A line that
    ''' lies rejects with an exception comes back with its number in the returned collection, named
    ''' titel; Nothing when all lines were read.
    ''' </summary>
    Public Function LeseDatei(ByVal file As String, ByVal titel As String, ByVal lies As Action(Of String)) As FB712EngToolsLib.clsErrCol
        Dim err As New FB712EngToolsLib.clsErrCol With {.Name = titel}
        Dim nr As Integer = 0
        For Each zl As String In System.IO.File.ReadAllLines(file)
            nr += 1
            If zl.Trim() = "" OrElse zl.TrimStart().StartsWith("#") Then Continue For
            Try
                lies(zl)
            Catch
                err.AddString("Zeile " & nr & ": " & zl)
            End Try
        Next
        If err.Count = 0 Then Return Nothing
        Return err
    End Function

    ''' <summary>
    ''' Lines of the page "Zusammenfassung der Headerdaten": each header value that occurs in the
    ''' runs, once, decoded through the key table. Without FlgLinie the line numbers are shown split
    ''' into type, number and part, as on the correction pages.
    ''' </summary>
    Public Function MakeProtHeaderdaten(ByVal rStrecken As clsZWIRNStrecken, ByVal rSchlTab As clsNivSchlTab, ByVal FlgLinie As Boolean) As ArrayList
        Dim titel() As String = {"Linien/Schleifen", "Arbeitsnummern", "Messungsstellen", "Beobachter", "Instrumente",
                                 "Lattenpaare", "Ablesefolgen", "Meßgenauigkeiten (ZS)"}
        Dim wert() As Func(Of clsZWIRNStrecke, String) = {
            Function(s) If(FlgLinie, s.LinieS, "(" & Mid(s.LinieS, 1, 1) & ") " & Mid(s.LinieS, 2, 3) & " " & Mid(s.LinieS, 5, 2)),
            Function(s) s.Arb_Nr,
            Function(s) rSchlTab.GetStelleByBeob(s.Beob),
            Function(s) s.Beob & " = " & rSchlTab.GetBeob(s.Beob),
            Function(s) s.Instr & " = " & rSchlTab.GetInstrTyp(rSchlTab.GetInstrTypNr(s.Instr)) & " Nr. " & rSchlTab.GetInstrNr(s.Instr),
            Function(s) s.Latten & " = " & rSchlTab.GetLatte1Typ(s.Latten) & " Nr. " & rSchlTab.GetLatte1Nr(s.Latten) & " / " & rSchlTab.GetLatte2Typ(s.Latten) & " Nr. " & rSchlTab.GetLatte2Nr(s.Latten),
            Function(s) clsNivSchlTab.GetAblFolge(s.AblFolge),
            Function(s) clsNivSchlTab.GetGenau(s.Genau)}
        Dim vec As New ArrayList
        For g As Integer = 0 To titel.Length - 1
            Dim werte As New List(Of String)
            For i As Integer = 0 To rStrecken.Count - 1
                Dim w As String = wert(g)(rStrecken(i))
                If Not werte.Contains(w) Then werte.Add(w)
            Next
            vec.Add(titel(g) & ":")
            For Each w As String In werte
                vec.Add("    " & w)
            Next
            vec.Add("")
        Next
        Return vec
    End Function
End Module
