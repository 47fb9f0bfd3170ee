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
        Dim gruppen As New List(Of KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))) From {
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Linien/Schleifen", Function(s) If(FlgLinie, s.LinieS, "(" & Mid(s.LinieS, 1, 1) & ") " & Mid(s.LinieS, 2, 3) & " " & Mid(s.LinieS, 5, 2))),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Arbeitsnummern", Function(s) s.Arb_Nr),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Messungsstellen", Function(s) rSchlTab.GetStelleByBeob(s.Beob)),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Beobachter", Function(s) s.Beob & " = " & rSchlTab.GetBeob(s.Beob)),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Instrumente", Function(s) s.Instr & " = " & rSchlTab.GetInstrTyp(rSchlTab.GetInstrTypNr(s.Instr)) & " Nr. " & rSchlTab.GetInstrNr(s.Instr)),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Lattenpaare", Function(s) s.Latten & " = " & rSchlTab.GetLatte1Typ(s.Latten) & " Nr. " & rSchlTab.GetLatte1Nr(s.Latten) & " / " & rSchlTab.GetLatte2Typ(s.Latten) & " Nr. " & rSchlTab.GetLatte2Nr(s.Latten)),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Ablesefolgen", Function(s) clsNivSchlTab.GetAblFolge(s.AblFolge)),
            New KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String))("Meßgenauigkeiten (ZS)", Function(s) clsNivSchlTab.GetGenau(s.Genau))}
        Dim vec As New ArrayList
        For Each g As KeyValuePair(Of String, Func(Of clsZWIRNStrecke, String)) In gruppen
            Dim werte As New List(Of String)
            For i As Integer = 0 To rStrecken.Count - 1
                Dim w As String = g.Value(rStrecken(i))
                If Not werte.Contains(w) Then werte.Add(w)
            Next
            vec.Add(g.Key & ":")
            For Each w As String In werte
                vec.Add("    " & w)
            Next
            vec.Add("")
        Next
        Return vec
    End Function
End Module
