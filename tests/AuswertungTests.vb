Imports System.IO
Imports NivDatenLib
Imports ZWIRN

''' <summary>
''' Runs the evaluation of the example project from Beispiel.NeuesVerfahren and checks its results:
''' the order of the protocol pages, the LINIV and NIMEDA output, the pairing of forward and back
''' runs with their permitted misclosures, the corrections, the fallback of the correction state,
''' manual calibration choice and the joining of runs over auxiliary points. Each test changes the
''' project, the global gOptPrg or a calibration file and then calls Auswerten again, so later
''' asserts in a test depend on the changes made before them.
''' </summary>
Public Class AuswertungTests

    Private Shared Function Stand(ByVal prj As ClsZWIRNDoc, ByVal hr As clsZWIRNHRStrecke) As String
        ' Gives the Kenn of the correction state that the evaluation actually reached for this
        ' run, which can be lower than the one chosen in IdxKorrStand.
        Return prj.KorrStaende(hr.IdxKorrStand).Kenn
    End Function

    ''' <summary>
    ''' The protocol line n lines after the legend of an exceeded limit on the page "gemittelte
    ''' Strecken".
    ''' </summary>
    Private Shared Function Nachlegende(ByVal prj As ClsZWIRNDoc, ByVal n As Integer) As String
        ' Reads the protocol file fresh on each call, so it reflects the most recent Auswerten.
        Dim zeilen() As String = File.ReadAllLines(prj.FileProtokoll)
        Return zeilen(Array.FindIndex(zeilen, Function(z) z.EndsWith("# = Überschreitung des zulässigen Widerspruches")) + n)
    End Function

    <Fact>
    Public Sub AuswertungDesBeispiels()
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        prj.IdxKorrStand = 9
        Assert.Null(prj.Auswerten())
        Dim prot As String = File.ReadAllText(prj.FileProtokoll)
        Dim pos As Integer = 0
        ' The page titles must occur in this order: each one is searched for only beyond the
        ' position of the one before it.
        For Each seite As String In {"Dateien und Optionen", "Zusammenfassung der Headerdaten", "Einzelstrecken", "gemittelte Strecken",
                                     "Genauigkeitsbetrachtung (unbereinigt)", "Kalibrierdaten", "Korrektionen", "Hilfspunkteliminierung",
                                     "LINIV-Umsetzung", "Genauigkeitsbetrachtung (bereinigt)", "Verwendete Abkürzungen"}
            Assert.True(prot.IndexOf(seite, pos) > pos, seite)
            pos = prot.IndexOf(seite, pos)
        Next
        Assert.Contains("11 = Meier", prot)
        Assert.Contains("Vorstehende Strecke ist als Abbruch gekennzeichnet", prot)
        Assert.Contains("*** Überschreitung des zulässigen Widerspruches ***", prot)
        Assert.Contains("*** 1 Strecke kann für die Auswertung nicht berücksichtigt werden ***", prot)
        Assert.Contains("Diese Berechnung bezieht sich auf 4 Strecken", prot)
        Assert.Contains("3524000100 - 3524000200", prot)
        ' Two lines after the legend comes an empty line; the same check after PROT_FEHLER is
        ' removed shows that the page keeps this layout without the accuracy pages.
        Assert.Equal("", Nachlegende(prj, 2))
        Assert.Contains("Kalibrierdatei             :        4711.kal", prot)
        Assert.DoesNotContain("4711_2019.kal", prot)
        Dim liniv() As String = File.ReadAllLines(prj.FileLINIV)
        Assert.Equal(4, liniv.Length)
        Assert.Equal("35240001003524000200    123449  85 O   2", liniv(0))
        Assert.Equal("35240001003524000400    173502 240 M    ", liniv(3))
        Dim nimeda() As String = File.ReadAllLines(prj.FileNIMEDA)
        Assert.Equal(6, nimeda.Length)
        Assert.Equal("35240004000;35240005000;2.00000;30;1001;-20;20;1;1;101201;101201;1;1", nimeda(3))
        ' The same page without the accuracy pages.
        prj.ProtModus -= ClsZWIRNProt.PROT_FEHLER
        Assert.Null(prj.Auswerten())
        Assert.Equal("", Nachlegende(prj, 2))
    End Sub

    <Fact>
    Public Sub PaarungUndFehlergrenzen()
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        Assert.Null(prj.Auswerten())
        Dim hr As clsZWIRNHRStrecken = prj.HRStrecken
        ' The aborted run is left out, the Trigo run has no back run.
        Assert.Equal(6, hr.Count)
        Assert.Same(prj.AllStrecken(1), hr(0).Rueck)
        Assert.Equal(1.23448, hr(0).Dh, 6)
        Assert.Equal(851.0, hr(0).Weg)
        Assert.Equal(1.6, hr(0).DiffDh, 6)
        ' The 851 m run enters the limit as 0.851 km under the square root; the lower limit is the
        ' negative of the upper.
        Assert.Equal(-20 * Math.Sqrt(0.851), hr(0).ErlDiffdHU, 6)
        Assert.Equal(20 * Math.Sqrt(0.851), hr(0).ErlDiffdHO, 6)
        Assert.Same(prj.AllStrecken(7), hr(3).Hin)
        Assert.True(hr(3).DiffDh > hr(3).ErlDiffdHO)
        Assert.Equal(1, hr(5).hr)
        Assert.Null(hr(5).Rueck)

        Dim zsu, zso As Double
        ' State 99 is unknown to the error-limit module, so the call returns an error collection.
        ' Setting it in gOptPrg makes the evaluation mark the limits as unknown and print that
        ' error text in the protocol.
        Dim err As FB712EngToolsLib.clsErrCol = prj.ZulWiderspruchStrecke3(99, 1, 1, zsu, zso)
        Assert.NotNull(err)
        gOptPrg.FGKennLand = 99
        Assert.Null(prj.Auswerten())
        Assert.True(prj.HRStrecken(0).ErlDiffNo)
        Dim prot As String = File.ReadAllText(prj.FileProtokoll)
        Assert.Contains("Zulässige Widersprüche unbekannt", prot)
        Assert.Contains("entfällt, da ZS unbekannt", prot)
        Assert.Contains(err.GetStringAll(), prot)

        ' Forward and back run of differing order: the "*" stays beside the class.
        File.WriteAllText(prj.FileZWIRN, File.ReadAllText(prj.FileZWIRN).Replace(";101201;1;1;12052024;1410", ";101201;2;1;12052024;1410"))
        ' State 9 is known again, so limits exist and the changed order of the forward run shows
        ' up as the "*" marker.
        gOptPrg.FGKennLand = 9
        Assert.Null(prj.Auswerten())
        Assert.Contains(" 1  2 *1", File.ReadAllText(prj.FileProtokoll))
    End Sub

    <Fact>
    Public Sub Testberechnung()
        ' The Work flags are combined with Or. A test computation writes the protocol but neither
        ' LINIV nor NIMEDA, and builds no LV list.
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren(ClsZWIRNDoc.Work.TestBerechnung Or ClsZWIRNDoc.Work.TestPrjKorr Or ClsZWIRNDoc.Work.TestPrjSP)
        prj.IdxOrdFehlergrenze = 3
        Assert.Null(prj.Auswerten())
        Dim prot As String = File.ReadAllText(prj.FileProtokoll)
        Assert.Contains("Testberechnung", prot)
        Assert.Contains("(Fehlergrenze): 3.Ordnung", prot)
        Assert.DoesNotContain("Korrektionen   ", prot)
        Assert.DoesNotContain("Kalibrierdaten   ", prot)
        Assert.True(prot.IndexOf("Genauigkeitsbetrachtung (unbereinigt)") < prot.IndexOf("Verwendete Abkürzungen"))
        Assert.False(File.Exists(prj.FileLINIV))
        Assert.False(File.Exists(prj.FileNIMEDA))
        ' For order 3 the expected limit has a constant term besides the square-root term; in the
        ' error-limit tables, order 3 is the only one with a non-zero constant.
        Assert.Equal(20 + 60 * Math.Sqrt(0.851), prj.HRStrecken(0).ErlDiffdHO, 6)
        Assert.Equal(0, prj.LV.Count)
    End Sub

    <Fact>
    Public Sub Korrektionen()
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        prj.IdxKorrStand = prj.KorrStaende.FindIndex(Function(k) k.Kenn = "U")
        Assert.Null(prj.Auswerten())
        Dim hin As clsZWIRNStrecke = prj.HRStrecken(0).Hin
        ' dh 1.23456 m at 18 °C; staffs 4711 (start) and 4712: 8 and 9 * 10^-7/°C at 20 °C,
        ' 12/14 and 8/10 µm/m, zero points 30/25 and 10/5 µm, 9 set-ups.
        Assert.Equal(1.23456 * 0.00000085 * -2, hin.Verb.Temp, 12)
        ' The expected factors are means of the two staffs' values: 12 and 8 give 10 µm/m here, 14
        ' and 10 give 12 in MittLatte2, and 10 and 12 give 11 in DurchLatte.
        Assert.Equal(1.23456 * 0.00001, hin.Verb.MittLatte1, 12)
        Assert.Equal(1.23456 * 0.000012, hin.Verb.MittLatte2, 12)
        Assert.Equal(1.23456 * 0.000011, hin.Verb.DurchLatte, 12)
        ' With 9 set-ups (odd) the zero point difference 30 - 10 = 20 µm remains, negative when
        ' the run starts on 4711.
        Assert.Equal(-0.00002, hin.Verb.TStrich12, 12)
        ' The back run starts on staff 4712 (La_Stand 2).
        Assert.Equal(0.00002, prj.HRStrecken(0).Rueck.Verb.TStrich12, 12)
        Assert.Equal("U", Stand(prj, prj.HRStrecken(0)))
        ' In state U the corrected dh is made of the temperature and graduation terms only.
        Assert.Equal(hin.Dh + hin.Verb.Temp + hin.Verb.TStrich12, hin.dhV, 12)
        ' An even number of set-ups needs no graduation correction.
        Assert.Equal(0.0, prj.HRStrecken(1).Hin.Verb.TStrich12)
        ' Without temperature (Trigo run) U falls back to S.
        Assert.Equal("S", Stand(prj, prj.HRStrecken(5)))
        ' This message comes from the Trigo run, whose corrections fall short of U.
        Assert.Contains("Es konnten nicht alle gewünschten Verbesserungen ermittelt werden", File.ReadAllText(prj.FileProtokoll))
        ' The back run's staff correction keeps its sign, as in every state.
        prj.IdxKorrStand = prj.KorrStaende.FindIndex(Function(k) k.Kenn = "D")
        Assert.Null(prj.Auswerten())
        Assert.Contains("dLM Korr.   !    0.0000136  !    -0.0000136", File.ReadAllText(prj.FileProtokoll))
    End Sub

    <Theory>
    <InlineData("H", "KoeffArt=I", "KoeffArt=P", "G")>
    <InlineData("O", "LattenmeterGr=10", "", "F")>
    <InlineData("D", "LattenmeterKl=8", "", "D")>
    <InlineData("S", "TeilstrichKl=10", "", "R")>
    Public Sub RueckfallDesKorrektionszustands(ByVal gewaehlt As String, ByVal alt As String, ByVal neu As String, ByVal erreicht As String)
        ' Each case changes one entry of 4712.kal so that the chosen state cannot be reached, and
        ' expects the evaluation to fall back to the state given in erreicht.
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        Dim kal As String = Path.Combine(gOptPrg.PfadKals, "4712.kal")
        File.WriteAllText(kal, File.ReadAllText(kal).Replace(alt, neu))
        gOptPrg.SaveOptions()
        prj.IdxKorrStand = prj.KorrStaende.FindIndex(Function(k) k.Kenn = gewaehlt)
        Assert.Null(prj.Auswerten())
        Assert.Equal(erreicht, Stand(prj, prj.HRStrecken(0)))
    End Sub

    <Fact>
    Public Sub ManuelleKalibrierdatenauswahl()
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren(ClsZWIRNDoc.Work.TestPrjKorr Or ClsZWIRNDoc.Work.KalManuell)
        prj.IdxKorrStand = prj.KorrStaende.FindIndex(Function(k) k.Kenn = "M")
        Assert.Null(prj.LoadDaten())
        ' Pair "1" holds both staffs; its Latte1 is switched to manual calibration choice.
        Dim paar As clsZWIRNKalPaar = CType(prj.LattenUsed("1"), clsZWIRNKalPaar)
        paar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell
        For i As Integer = 0 To gKalsLatten.Count - 1
            ' Picks the 2019 calibration of 4711 from the global list; if several match, the last
            ' one wins.
            If gKalsLatten(i).FileKal.EndsWith("4711_2019.kal") Then paar.Latte1.KalLatte = gKalsLatten(i)
        Next
        Assert.Null(prj.Auswerten())
        ' The older calibration gives 14 µm/m instead of the 10 of the default choice, which shows
        ' the manual pick was used.
        Assert.Equal(1.23456 * 0.000014, prj.HRStrecken(0).Hin.Verb.MittLatte1, 12)
        Assert.Contains("4711_2019.kal", File.ReadAllText(prj.FileProtokoll))
        paar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Keine
        Assert.Null(prj.Auswerten())
        ' With no calibration for the second staff the state drops to R.
        Assert.Equal("R", Stand(prj, prj.HRStrecken(0)))

        ' The pair's dialog: the newest calibration of 4711 and 4712 chosen by hand and OK.
        Dim alt As clsKalLatte = paar.Latte1.KalLatte
        Using frm As New frmEditAuswahlKal With {.Lattenpaar = paar, .Kals = gKalsLatten}
            ' ShowDialog blocks, so the choices are made in the Shown handler; OK closes the
            ' dialog.
            AddHandler frm.Shown, Sub()
                                      frm.cbDatum1.SelectedIndex = 0
                                      frm.optManuell2.Checked = True
                                      frm.cmdOK.PerformClick()
                                  End Sub
            frm.ShowDialog()
        End Using
        ' Choosing a new calibration clears Used on the old one and sets it on the new ones.
        Assert.False(alt.Used)
        Assert.True(paar.Latte1.KalLatte.Used)
        Assert.NotSame(alt, paar.Latte1.KalLatte)
        Assert.True(paar.Latte2.KalLatte.Used)
    End Sub

    <Fact>
    Public Sub Hilfspunkteliminierung()
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        prj.IdxKorrStand = 1
        Assert.Null(prj.Auswerten())
        ' Usable: P1-P2, P2-H-P3 joined, P3-P4 and the Trigo run; P4-P1 lacks its back run.
        Assert.Equal(4, prj.LV.Count)
        Dim zus As clsZWIRNHRStrecke = prj.LV(1)
        Assert.Equal("35240002000", zus.AP)
        Assert.Equal("35240004000", zus.EP)
        ' The joined run's dh is the sum of its two parts' dh, each direction separately.
        Assert.Equal(0.50012 - 0.8002, zus.Hin.Dh, 8)
        Assert.Equal(0.8003 - 0.5, zus.Rueck.Dh, 8)
        ' The path length of the joined run is the sum of both parts, 1560 m.
        Assert.Equal(1560.0, zus.Hin.Weg)
        Assert.Equal(2.2, zus.DiffDh, 6)
        Assert.False(prj.HRStrecken(1).NonAkt)
        Assert.False(prj.HRStrecken(2).NonAkt)
        Assert.True(prj.HRStrecken(0).NonAkt)
        Dim prot As String = File.ReadAllText(prj.FileProtokoll)
        Assert.Contains("3524000200/0 - 3524000300/H", prot.Substring(prot.IndexOf("Auflistung aller Hilfspunktstrecken")))
        Assert.Contains("Zusammengefasste Strecke", prot)
    End Sub
End Class
