Imports System.IO
Imports FB712EngToolsLib
Imports NivDatenLib

''' <summary>
''' Tests of reading the example files copied beside the test assembly, of the lookups, and of error
''' messages that give the file line.
''' </summary>
Public Class NivDatenTests
    Private ReadOnly mDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "beispiel")

    ''' <summary>
    ''' A copy of the example file with a malformed line inserted as line 3.
    ''' </summary>
    Private Function MitFehlzeile(ByVal datei As String, ByVal zeile As String) As String
        Dim zeilen As New List(Of String)(File.ReadAllLines(Path.Combine(mDir, datei)))
        ' Index 2 makes it the third line; readers count lines from 1, so every error message
        ' below starts with "Zeile 3:".
        zeilen.Insert(2, zeile)
        ' A GUID prefix keeps copies from clashing but keeps the original name, which the
        ' calibration error message repeats.
        Dim ziel As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "_" & Path.GetFileName(datei))
        File.WriteAllLines(ziel, zeilen)
        Return ziel
    End Function

    <Fact>
    Public Sub RohdatenLesen()
        Dim s As New clsZWIRNStrecken
        ' ReadFile returns Nothing on success and a clsErrCol with the messages otherwise.
        Assert.Null(s.ReadFile(Path.Combine(mDir, "beispiel.zwr")))
        Assert.Equal(11, s.Count)
        Assert.Equal("3524000300H", s(3).AP)
        Assert.Equal(-1.2344, s(1).Dh)
        Assert.Equal(9, s(6).HRAbbr)
        Dim err As clsErrCol = New clsZWIRNStrecken().ReadFile(MitFehlzeile("beispiel.zwr", "35240001000;35240002000;1,2;850"))
        ' Only the inserted line is reported; the example's own lines still read without error.
        Assert.Equal(1, err.Count)
        Assert.StartsWith("Zeile 3:", CStr(err(0)))
    End Sub

    <Fact>
    Public Sub PunktdateiLesen()
        Dim p As New clsZWIRNPunktdaten
        Assert.Null(p.ReadFile(Path.Combine(mDir, "punkte.p")))
        Assert.Equal(5, p.Count)
        Assert.Equal(3501500.0, p("3524000300H").YM)
        ' An unknown point number gives Nothing rather than an exception.
        Assert.Null(p("35240009000"))
        Dim err As clsErrCol = New clsZWIRNPunktdaten().ReadFile(MitFehlzeile("punkte.p", "3524000600;3500000.0;5400000.0"))
        Assert.StartsWith("Zeile 3:", CStr(err(0)))
    End Sub

    <Fact>
    Public Sub SchluesseltabelleLesenUndDekodieren()
        Dim t As New clsNivSchlTab
        Assert.Null(t.ReadFile(Path.Combine(mDir, "schltab.dat")))
        Assert.Equal(2, t.TabStellen.Count)
        Assert.Equal("Vermessungsamt Musterstadt", t.GetStelleByBeob(11))
        Assert.Equal("Meier", t.GetBeob(11))
        Assert.Equal("Digitalnivellier", t.GetInstrTyp(t.GetInstrTypNr(21)))
        Assert.Equal("700123", t.GetInstrNr(21))
        Assert.Equal("4712", t.GetLatte2Nr(1))
        Assert.Equal("Invar-Strichcodelatte", t.GetLatte2Typ(1))
        ' Numbers missing from the table, and codes without a text, give "n.b." instead of
        ' failing.
        Assert.Equal("n.b.", t.GetBeob(12))
        Assert.Equal("n.b.", t.GetStelleByBeob(12))
        Assert.Equal("n.b.", t.GetLatte1Typ(2))
        Assert.Equal(-5, clsNivSchlTab.GetRealTemp(55))
        Assert.Equal(18, clsNivSchlTab.GetRealTemp(18))
        Assert.Equal("Trigonometrisch", clsNivSchlTab.GetGenau(8))
        Assert.Equal("n.b.", clsNivSchlTab.GetGenau(5))
        Assert.Equal("n.b.", clsNivSchlTab.GetAblFolge(7))
        Dim err As clsErrCol = New clsNivSchlTab().ReadFile(MitFehlzeile("schltab.dat", "BEOB;12;Schulz"))
        Assert.StartsWith("Zeile 3:", CStr(err(0)))
    End Sub

    <Fact>
    Public Sub KalibrierdateienLesen()
        Dim k As New clsKalsLatten
        Assert.Null(k.ReadDir(Path.Combine(mDir, "kal")))
        Assert.Equal(3, k.Count)
        ' Year, month and day are in that order, so sorting these strings as text also sorts by
        ' date.
        Assert.Equal("20240110", k(0).DatumToSort)
        Assert.True(k(0).Latte.KlGr)
        Assert.Equal("14", k(0).KalTGr.Lattenmeter)
        Dim ordner As String = Path.GetDirectoryName(MitFehlzeile("kal/4711.kal", "Datum=32.13.2024"))
        Dim kaputt As New clsKalsLatten
        Dim err As clsErrCol = kaputt.ReadDir(ordner)
        ' Calibration errors name the file before the line, because ReadDir reads a whole folder.
        Assert.Contains("4711.kal Zeile 3:", CStr(err(0)))
        ' A single faulty file leaves the collection empty.
        Assert.Equal(0, kaputt.Count)
    End Sub

    <Fact>
    Public Sub SucheNachPunktenUndStrecken()
        Dim p As New clsZWIRNPunktdaten
        p.ReadFile(Path.Combine(mDir, "punkte.p"))
        Dim s As New clsZWIRNStrecken
        s.ReadFile(Path.Combine(mDir, "beispiel.zwr"))
        For i As Integer = 0 To s.Count - 1
            s(i).PunktA = p(s(i).AP)
            s(i).PunktE = p(s(i).EP)
        Next
        ' The search radius is 10: the point 5 m away in each axis is found, and the one 50 m off
        ' is not.
        Assert.Equal("35240002000", p.GetNearestPunkt(3500805, 5400295, 10).PKZ)
        Assert.Null(p.GetNearestPunkt(3500850, 5400300, 10))
        ' GetByPKZOnly ignores the suffix, so "3524000300" finds "3524000300H".
        Assert.Equal("3524000300H", p.GetByPKZOnly("3524000300").PKZ)
        Dim minY, minX, maxY, maxX As Double
        p.GetMinMaxYX(minY, minX, maxY, maxX)
        ' Smallest and largest Y and X over the five points.
        Assert.Equal({3500000.0, 5400000.0, 3503000.0, 5400900.0}, {minY, minX, maxY, maxX})

        Dim y, x As Double
        Assert.True(s(0).GetMittelpunkt(y, x))
        ' Midpoint of the first line's end points.
        Assert.Equal({3500400.0, 5400150.0}, {y, x})
        Assert.Same(s(8), s.FindNearestStrecke(3502650, 5400552, 5))
        Assert.Null(s.FindNearestStrecke(3502650, 5400600, 5))
        Assert.Equal(2, s.GetStreckenByAPEP("35240002000", "35240001000").Count)
        Assert.Equal(1, s.GetStreckenByNrLinie("101202").Count)
        ' An unknown line number gives Nothing, not an empty collection.
        Assert.Null(s.GetStreckenByNrLinie("999999"))
        Assert.True(s.GetStreckenByNrLinie("101203").GetMittelpunkt(y, x))
        Assert.Equal({3501150.0, 5400100.0}, {y, x})

        Dim hr As New clsZWIRNHRStrecken
        hr.Add(New clsZWIRNHRStrecke With {.Hin = s(9)})
        hr.Add(New clsZWIRNHRStrecke With {.Hin = s(10)})
        ' The HR collection searches by the Hin line of each entry.
        Assert.Same(s(10), hr.FindNearestStrecke(3501150, 5400100, 1).Hin)
        Assert.Same(s(9), hr.GetStreckenByNrLinie("101202")(0).Hin)
        Assert.Null(hr.GetStreckenByNrLinie("101201"))
    End Sub
End Class
