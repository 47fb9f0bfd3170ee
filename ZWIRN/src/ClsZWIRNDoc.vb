Imports System.IO
Imports FB712EngToolsLib
Imports NivDatenLib

''' <summary>
''' A ZWIRN project ("Verfahren"): the raw data file, the settings of its evaluation, kept as
''' "Name=Wert" lines in the project file FilePrj, and the results of the last evaluation run.
''' </summary>
Public Class ClsZWIRNDoc

    ''' <summary>
    ''' Bits of WorkModus.
    ''' </summary>
    Public Enum Work
        TestPrjSP = 1
        SortLINIV = 2
        KalManuell = 4
        TestBerechnung = 8
        TestPrjKorr = 16
        Punktdaten = 32
    End Enum

    ''' <summary>
    ''' 11th character of a point key that marks an auxiliary point.
    ''' </summary>
    Public Const KENN_HILFSPUNKT As String = "H"

    Public Property FileZWIRN As String = ""
    Public Property FilePrj As String = ""
    Public Property FilePunktdaten As String = ""
    ''' <summary>Time of the last evaluation run.</summary>
    Public Property Datum As Date = Now
    Public Property WorkModus As Integer
    Public Property ProtModus As Integer = 511
    Public Property IdxKorrStand As Integer = 1
    Public Property KorrStaende As List(Of clsNivKorrStand) = clsNivKorrStand.GetKorrStaende()
    Public Property IdxOrdFehlergrenze As Integer = 1
    Public Property KeyAuftraggeber As Integer
    ''' <summary>1 when the point data settings changed.</summary>
    Public Property ChgData As Integer
    Public Property AllStrecken As clsZWIRNStrecken
    Public Property HRStrecken As clsZWIRNHRStrecken
    ''' <summary>The usable runs of the last run, joined across auxiliary points.</summary>
    Public Property LV As clsZWIRNHRStrecken
    ''' <summary>Staff pairs of the raw data by their key, with the calibration chosen for each staff.</summary>
    Public Property LattenUsed As SortedList
    Public Property Punktdaten As clsZWIRNPunktdaten
    ''' <summary>The runs joined across auxiliary points with their entry in LV.</summary>
    Private mHP As New List(Of KeyValuePair(Of clsZWIRNHPStrecke, clsZWIRNHRStrecke))

    Public ReadOnly Property PrjName() As String
        Get
            Return Path.GetFileNameWithoutExtension(FilePrj)
        End Get
    End Property

    Public ReadOnly Property FileProtokoll() As String
        Get
            Return Path.ChangeExtension(FileZWIRN, ".prt")
        End Get
    End Property

    Public ReadOnly Property FileLINIV() As String
        Get
            Return Path.ChangeExtension(FileZWIRN, ".liv")
        End Get
    End Property

    Public ReadOnly Property FileNIMEDA() As String
        Get
            Return Path.ChangeExtension(FileZWIRN, ".nim")
        End Get
    End Property

    ''' <summary>Line numbers as in the DHHN, from the program options.</summary>
    Public ReadOnly Property FlgLinie() As Boolean
        Get
            Return gOptPrg.IsDHHN
        End Get
    End Property

    ''' <summary>The state whose error limits apply, from the program options.</summary>
    Public ReadOnly Property FGKennLand() As Integer
        Get
            Return gOptPrg.FGKennLand
        End Get
    End Property

    Public ReadOnly Property KalsLatten() As clsKalsLatten
        Get
            Return gKalsLatten
        End Get
    End Property

    ''' <summary>
    ''' A new project for the raw data file, saved in the options' project folder.
    ''' </summary>
    Public Shared Function NewProjekt(ByVal fileZWIRN As String) As ClsZWIRNDoc
        Dim prj As New ClsZWIRNDoc
        prj.FileZWIRN = fileZWIRN
        prj.FilePrj = Path.Combine(gOptPrg.PfadProjekt, Path.GetFileNameWithoutExtension(fileZWIRN) & ".zwp")
        prj.SaveProjekt()
        Return prj
    End Function

    Public Shared Function OpenProjekt(ByVal filePrj As String) As ClsZWIRNDoc
        Dim prj As New ClsZWIRNDoc
        prj.FilePrj = filePrj
        For Each zl As String In File.ReadAllLines(filePrj)
            Dim i As Integer = zl.IndexOf("="c)
            If i < 0 Then Continue For
            Dim wert As String = zl.Substring(i + 1)
            Select Case zl.Substring(0, i)
                Case "FileZWIRN" : prj.FileZWIRN = wert
                Case "FilePunktdaten" : prj.FilePunktdaten = wert
                Case "WorkModus" : prj.WorkModus = CInt(wert)
                Case "ProtModus" : prj.ProtModus = CInt(wert)
                Case "IdxKorrStand" : prj.IdxKorrStand = CInt(wert)
                Case "IdxOrdFehlergrenze" : prj.IdxOrdFehlergrenze = CInt(wert)
                Case "KeyAuftraggeber" : prj.KeyAuftraggeber = CInt(wert)
            End Select
        Next
        Return prj
    End Function

    Public Sub SaveProjekt()
        File.WriteAllLines(FilePrj, {"FileZWIRN=" & FileZWIRN, "FilePunktdaten=" & FilePunktdaten,
            "WorkModus=" & WorkModus, "ProtModus=" & ProtModus, "IdxKorrStand=" & IdxKorrStand,
            "IdxOrdFehlergrenze=" & IdxOrdFehlergrenze, "KeyAuftraggeber=" & KeyAuftraggeber})
    End Sub

    ''' <summary>
    ''' Key of the staff pair in use that holds the staff, or 0.
    ''' </summary>
    Public Function GetLattenpaar(ByVal nrLatte As Integer) As Integer
        If LattenUsed Is Nothing Then Return 0
        For Each paar As clsZWIRNKalPaar In LattenUsed.Values
            If Val(paar.Latte1.NrLatte) = nrLatte OrElse Val(paar.Latte2.NrLatte) = nrLatte Then Return CInt(paar.Key)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Lower and upper permitted misclosure in mm of a run of laengeKm for the state and the order
    ''' (in a test evaluation the project's order replaces the run's). Returns Nothing, or the error.
    ''' </summary>
    Public Function ZulWiderspruchStrecke3(ByVal kennLand As Integer, ByVal ordnung As Integer, ByVal laengeKm As Double, ByRef zsu As Double, ByRef zso As Double) As clsErrCol
        If WorkModus And Work.TestBerechnung Then ordnung = IdxOrdFehlergrenze
        If GetZulWiderspruch(kennLand, ordnung, laengeKm, zsu, zso) = 0 Then Return Nothing
        Dim err As New clsErrCol
        err.Name = "Zulässiger Streckenwiderspruch unbekannt"
        err.AddString("Keine Fehlergrenzen für Land " & kennLand & " und Ordnung " & ordnung)
        Return err
    End Function

    ''' <summary>
    ''' Reads the raw data and the point data and collects the staff pairs in use; pairs already
    ''' known keep their calibration choice.
    ''' </summary>
    Public Function LoadDaten() As clsErrCol
        AllStrecken = New clsZWIRNStrecken
        Dim err As clsErrCol = AllStrecken.ReadFile(FileZWIRN)
        If err IsNot Nothing Then Return err
        If LattenUsed Is Nothing Then LattenUsed = New SortedList
        For i As Integer = 0 To AllStrecken.Count - 1
            Dim s As clsZWIRNStrecke = AllStrecken(i)
            If Not LattenUsed.ContainsKey(CStr(s.Latten)) Then
                Dim paar As New clsZWIRNKalPaar With {.Key = CStr(s.Latten)}
                paar.Latte1.NrLatte = gOptPrg.SchlTab.GetLatte1Nr(s.Latten)
                paar.Latte1.TypLatte = gOptPrg.SchlTab.GetLatteKeyTyp(s.Latten, 1)
                paar.Latte2.NrLatte = gOptPrg.SchlTab.GetLatte2Nr(s.Latten)
                paar.Latte2.TypLatte = gOptPrg.SchlTab.GetLatteKeyTyp(s.Latten, 2)
                LattenUsed.Add(paar.Key, paar)
            End If
        Next
        Return LoadPunktdaten()
    End Function

    ''' <summary>
    ''' With WorkModus 32 reads the point file and links the runs to their points; without it
    ''' drops the point data.
    ''' </summary>
    Public Function LoadPunktdaten() As clsErrCol
        Dim err As clsErrCol = Nothing
        Punktdaten = Nothing
        If WorkModus And Work.Punktdaten Then
            Punktdaten = New clsZWIRNPunktdaten
            err = Punktdaten.ReadFile(FilePunktdaten)
        End If
        For i As Integer = 0 To If(AllStrecken Is Nothing, 0, AllStrecken.Count) - 1
            AllStrecken(i).PunktA = If(Punktdaten Is Nothing, Nothing, Punktdaten(AllStrecken(i).AP))
            AllStrecken(i).PunktE = If(Punktdaten Is Nothing, Nothing, Punktdaten(AllStrecken(i).EP))
        Next
        ChgData = 0
        Return err
    End Function

    ''' <summary>
    ''' The evaluation run: reads the data, pairs forward and back runs, applies the corrections of
    ''' the chosen correction state, eliminates the auxiliary points and writes the protocol and,
    ''' outside a test evaluation, the LINIV and NIMEDA files. Returns Nothing, or the errors.
    ''' </summary>
    Public Function Auswerten() As clsErrCol
        Datum = Now
        Dim err As clsErrCol = LoadDaten()
        If err IsNot Nothing Then Return err
        Paaren()
        Dim test As Boolean = (WorkModus And Work.TestBerechnung) <> 0
        LV = New clsZWIRNHRStrecken
        mHP.Clear()
        If Not test Then
            Korrigieren()
            Hilfspunkte()
        End If
        err = SchreibeProtokoll(test)
        If err IsNot Nothing OrElse test Then Return err
        If WorkModus And Work.TestPrjKorr Then err = SchreibeLINIV()
        If err Is Nothing AndAlso (WorkModus And Work.TestPrjSP) Then err = SchreibeNIMEDA()
        Return err
    End Function

    ''' <summary>
    ''' Pairs every run that is not aborted with the first open run in the opposite direction.
    ''' </summary>
    Private Sub Paaren()
        HRStrecken = New clsZWIRNHRStrecken
        Dim offen As New List(Of clsZWIRNHRStrecke)
        For i As Integer = 0 To AllStrecken.Count - 1
            Dim s As clsZWIRNStrecke = AllStrecken(i)
            If s.HRAbbr = 9 Then Continue For
            Dim hr As clsZWIRNHRStrecke = offen.Find(Function(h) h.AP = s.EP AndAlso h.EP = s.AP)
            If hr Is Nothing Then
                hr = New clsZWIRNHRStrecke With {.AP = s.AP, .EP = s.EP, .Hin = s}
                HRStrecken.Add(hr)
                If s.Genau <> cNivEnum.eStNivVerfahren.Trigo Then offen.Add(hr)
            Else
                hr.Rueck = s
                hr.hr = 2
                offen.Remove(hr)
            End If
        Next
        For i As Integer = 0 To HRStrecken.Count - 1
            Mitteln(HRStrecken(i), False)
        Next
    End Sub

    ''' <summary>
    ''' Sets Dh (mean), Weg, DiffDh (from the measured or the corrected dh) and the limits of the run.
    ''' </summary>
    Private Sub Mitteln(ByVal hr As clsZWIRNHRStrecke, ByVal korrigiert As Boolean)
        hr.Dh = hr.Hin.Dh
        hr.Weg = hr.Hin.Weg
        If hr.hr <> 2 Then Exit Sub
        hr.Dh = (hr.Hin.Dh - hr.Rueck.Dh) / 2
        hr.Weg = (hr.Hin.Weg + hr.Rueck.Weg) / 2
        If korrigiert Then
            hr.DiffDh = Math.Round((hr.Hin.dhV + hr.Rueck.dhV) * 10000, 2)
        Else
            hr.DiffDh = Math.Round((hr.Hin.Dh + hr.Rueck.Dh) * 10000, 2)
        End If
        Dim zsu, zso As Double
        hr.ErlDiffNo = ZulWiderspruchStrecke3(FGKennLand, hr.Hin.Genau, hr.Weg / 1000, zsu, zso) IsNot Nothing
        hr.ErlDiffdHU = zsu * 10
        hr.ErlDiffdHO = zso * 10
    End Sub

    ''' <summary>
    ''' The calibration applied to a staff: the chosen one, none, or the newest of that staff
    ''' number and type.
    ''' </summary>
    Private Function GetKal(ByVal latte As clsZWIRNKalLatte) As clsKalLatte
        If WorkModus And Work.KalManuell Then
            If latte.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then Return latte.KalLatte
            If latte.KalUse = clsZWIRNKalLatte.enuKalUse.Keine Then Return Nothing
        End If
        Dim pret As clsKalLatte = Nothing
        For i As Integer = 0 To If(KalsLatten Is Nothing, 0, KalsLatten.Count) - 1
            Dim k As clsKalLatte = KalsLatten(i)
            If k.Latte.Nr = latte.NrLatte AndAlso k.Latte.KeyTyp = latte.TypLatte AndAlso
                (pret Is Nothing OrElse k.DatumToSort > pret.DatumToSort) Then pret = k
        Next
        Return pret
    End Function

    ''' <summary>
    ''' Mean of a calibration value of both staffs; False when a staff lacks it.
    ''' </summary>
    Private Shared Function Mittel(ByVal k() As clsKalLatte, ByVal wert As Func(Of clsKalLatte, String), ByRef m As Double) As Boolean
        If k(0) Is Nothing OrElse k(1) Is Nothing OrElse wert(k(0)) = "" OrElse wert(k(1)) = "" Then Return False
        m = (Val(wert(k(0))) + Val(wert(k(1)))) / 2
        Return True
    End Function

    ''' <summary>
    ''' Computes the corrections of a run (Verb) from the calibrations of its staffs and returns
    ''' which kinds could be determined: temperature "" / "P" / "I" and staff "D", "M", "S".
    ''' </summary>
    Private Sub Verbessern(ByVal s As clsZWIRNStrecke, ByVal k() As clsKalLatte, ByRef temp As String, ByVal latten As List(Of String))
        Dim v As New clsZWIRNVerb
        s.Verb = v
        Dim a, t0, lm1, lm2, ts1, ts2 As Double
        Dim klgr As Boolean = k(0) IsNot Nothing AndAlso k(1) IsNot Nothing AndAlso k(0).Latte.KlGr AndAlso k(1).Latte.KlGr
        temp = ""
        If s.Lu_Temp <> 50 AndAlso Mittel(k, Function(x) x.KoeffWert, a) AndAlso Mittel(k, Function(x) x.KalTKl.Temperatur, t0) Then
            v.Temp = s.Dh * a * 0.0000001 * (clsNivSchlTab.GetRealTemp(s.Lu_Temp) - t0)
            temp = If(k(0).KoeffArt = "P" OrElse k(1).KoeffArt = "P", "P", "I")
        End If
        Dim kl As Boolean = Mittel(k, Function(x) x.KalTKl.Lattenmeter, lm1)
        Dim gr As Boolean = klgr AndAlso Mittel(k, Function(x) x.KalTGr.Lattenmeter, lm2)
        If kl Then v.MittLatte1 = s.Dh * lm1 * 0.000001
        If gr Then v.MittLatte2 = s.Dh * lm2 * 0.000001
        If kl AndAlso (gr OrElse Not klgr) Then
            v.MittLatte12 = If(gr, (v.MittLatte1 + v.MittLatte2) / 2, v.MittLatte1)
            latten.Add("M")
        End If
        If kl OrElse gr Then
            v.DurchLatte = s.Dh * If(kl AndAlso gr, (lm1 + lm2) / 2, If(kl, lm1, lm2)) * 0.000001
            latten.Add("D")
        End If
        ' Graduation (zero point) correction: with an odd number of set-ups the end point stands on
        ' the other staff, so dh holds the zero point of the start staff less that of the end staff.
        ' La_Stand 1 and 2 name the staff on the start point: the smaller or the greater number.
        kl = Mittel(k, Function(x) x.KalTKl.Teilstrich, ts1)
        gr = klgr AndAlso Mittel(k, Function(x) x.KalTGr.Teilstrich, ts2)
        If kl OrElse gr Then
            Dim a0 As Integer = If((s.La_Stand = 1 OrElse s.La_Stand = 2) AndAlso (Val(k(1).Latte.Nr) > Val(k(0).Latte.Nr)) = (s.La_Stand = 2), 1, 0)
            Dim f As Double = (s.Anz_Aufst Mod 2) * 0.000001
            If kl Then v.TStrich1 = f * (Val(k(1 - a0).KalTKl.Teilstrich) - Val(k(a0).KalTKl.Teilstrich))
            If gr Then v.TStrich2 = f * (Val(k(1 - a0).KalTGr.Teilstrich) - Val(k(a0).KalTGr.Teilstrich))
        End If
        If kl AndAlso (gr OrElse Not klgr) Then
            v.TStrich12 = If(gr, (v.TStrich1 + v.TStrich2) / 2, v.TStrich1)
            latten.Add("S")
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen correction state to every paired run. A run reaches the chosen state, or
    ''' a lower one when its data (temperature, coefficient, staff values of both runs) lack a
    ''' correction: individual falls back to pauschal temperature correction, mean to average staff
    ''' correction, and a missing kind is left out.
    ''' </summary>
    Private Sub Korrigieren()
        For i As Integer = 0 To If(KalsLatten Is Nothing, 0, KalsLatten.Count) - 1
            KalsLatten(i).Used = False
        Next
        ' Rows: staff correction none, D, M, S; columns: temperature correction none, P, I.
        Dim tabelle() As String = {"RGH", "DEF", "MNO", "STU"}
        Dim gewaehlt As String = KorrStaende(IdxKorrStand).Kenn
        Dim zeile As Integer = Array.FindIndex(tabelle, Function(z) z.Contains(gewaehlt))
        Dim wunschL As String = If(zeile < 0, "", " DMS".Substring(zeile, 1).Trim())
        Dim wunschT As Integer = If(zeile < 0, 0, tabelle(zeile).IndexOf(gewaehlt))
        For i As Integer = 0 To HRStrecken.Count - 1
            Dim hr As clsZWIRNHRStrecke = HRStrecken(i)
            Dim temp As Integer = wunschT, latten As List(Of String) = Nothing
            For Each s As clsZWIRNStrecke In {hr.Hin, hr.Rueck}
                If s Is Nothing Then Continue For
                Dim paar As clsZWIRNKalPaar = CType(LattenUsed(CStr(s.Latten)), clsZWIRNKalPaar)
                Dim k() As clsKalLatte = {GetKal(paar.Latte1), GetKal(paar.Latte2)}
                For Each kal As clsKalLatte In k
                    If kal IsNot Nothing Then kal.Used = True
                Next
                Dim t As String = "", l As New List(Of String)
                Verbessern(s, k, t, l)
                temp = Math.Min(temp, " PI".IndexOf(t))
                latten = If(latten Is Nothing, l, latten.Intersect(l).ToList())
            Next
            Dim lat As String = ""
            If wunschL <> "" AndAlso latten.Contains(wunschL) Then
                lat = wunschL
            ElseIf wunschL = "M" AndAlso latten.Contains("D") Then
                lat = "D"
            End If
            Dim kenn As String = tabelle(" DMS".IndexOf(lat)).Substring(temp, 1)
            hr.IdxKorrStand = If(IdxKorrStand = 0, 0, KorrStaende.FindIndex(Function(st) st.Kenn = kenn))
            For Each s As clsZWIRNStrecke In {hr.Hin, hr.Rueck}
                If s Is Nothing Then Continue For
                s.dhV = s.Dh
                If temp > 0 Then s.dhV += s.Verb.Temp
                If lat = "D" Then s.dhV += s.Verb.DurchLatte
                If lat = "M" Then s.dhV += s.Verb.MittLatte12
                If lat = "S" Then s.dhV += s.Verb.TStrich12
            Next
        Next
    End Sub

    ''' <summary>
    ''' A run without back run is usable only for Trigo; forward and back run must agree in kind
    ''' of measurement, line and order.
    ''' </summary>
    Private Shared Function Brauchbar(ByVal hr As clsZWIRNHRStrecke) As Boolean
        If hr.hr <> 2 Then Return hr.Hin.Genau = cNivEnum.eStNivVerfahren.Trigo
        Return hr.Hin.Art_Msg = hr.Rueck.Art_Msg AndAlso hr.Hin.LinieS = hr.Rueck.LinieS AndAlso hr.Hin.Genau = hr.Rueck.Genau
    End Function

    Private Shared Function Anderer(ByVal hr As clsZWIRNHRStrecke, ByVal punkt As String) As String
        Return If(hr.AP = punkt, hr.EP, hr.AP)
    End Function

    ''' <summary>
    ''' Fills LV with the usable runs. An auxiliary point (key ending in KENN_HILFSPUNKT) that ends
    ''' exactly two usable runs is eliminated: the runs through it are joined into one run between
    ''' points that are no such auxiliary points.
    ''' </summary>
    Private Sub Hilfspunkte()
        Dim nutz As New List(Of Integer)
        Dim anPunkt As New Dictionary(Of String, List(Of Integer))
        For i As Integer = 0 To HRStrecken.Count - 1
            If Not Brauchbar(HRStrecken(i)) Then Continue For
            nutz.Add(i)
            For Each p As String In {HRStrecken(i).AP, HRStrecken(i).EP}
                If Not anPunkt.ContainsKey(p) Then anPunkt(p) = New List(Of Integer)
                anPunkt(p).Add(i)
            Next
        Next
        Dim istHP As Func(Of String, Boolean) = Function(p) p.EndsWith(KENN_HILFSPUNKT) AndAlso anPunkt(p).Count = 2
        Dim erledigt As New HashSet(Of Integer)
        For Each i As Integer In nutz
            If erledigt.Contains(i) Then Continue For
            Dim hr As clsZWIRNHRStrecke = HRStrecken(i)
            If Not istHP(hr.AP) AndAlso Not istHP(hr.EP) Then
                erledigt.Add(i)
                Dim kopie As New clsZWIRNHRStrecke With {.AP = hr.AP, .EP = hr.EP, .Hin = hr.Hin, .Rueck = hr.Rueck, .hr = hr.hr, .IdxKorrStand = hr.IdxKorrStand}
                Mitteln(kopie, True)
                LV.Add(kopie)
                Continue For
            End If
            ' Back to the start of the chain, then along it to its end.
            Dim j As Integer = i, punkt As String = hr.AP, schritte As Integer = 0
            While istHP(punkt) AndAlso schritte < nutz.Count
                Dim vorher As Integer = j
                j = anPunkt(punkt).Find(Function(k) k <> vorher)
                punkt = Anderer(HRStrecken(j), punkt)
                schritte += 1
            End While
            Dim hp As New clsZWIRNHPStrecke With {.AP = punkt}
            Do
                hp.StrIdx.Add(j)
                erledigt.Add(j)
                punkt = Anderer(HRStrecken(j), punkt)
                Dim vorher As Integer = j
                If istHP(punkt) Then j = anPunkt(punkt).Find(Function(k) k <> vorher)
            Loop Until erledigt.Contains(j)
            hp.EP = punkt
            Dim zus As clsZWIRNHRStrecke = Zusammenfassen(hp)
            mHP.Add(New KeyValuePair(Of clsZWIRNHPStrecke, clsZWIRNHRStrecke)(hp, zus))
            LV.Add(zus)
        Next
    End Sub

    ''' <summary>
    ''' The run from hp.AP to hp.EP made of its component runs: height differences, lengths,
    ''' set-ups and corrections add up along the chain; the header values are the first
    ''' component's. It has a back run when every component has one, else it counts as Trigo.
    ''' </summary>
    Private Function Zusammenfassen(ByVal hp As clsZWIRNHPStrecke) As clsZWIRNHRStrecke
        Dim alle2 As Boolean = hp.StrIdx.All(Function(k) HRStrecken(k).hr = 2)
        Dim zus As New clsZWIRNHRStrecke With {.AP = hp.AP, .EP = hp.EP, .hr = If(alle2, 2, 1), .IdxKorrStand = Integer.MaxValue}
        Dim punkt As String = hp.AP
        For Each k As Integer In hp.StrIdx
            Dim c As clsZWIRNHRStrecke = HRStrecken(k)
            c.NonAkt = False
            zus.IdxKorrStand = Math.Min(zus.IdxKorrStand, c.IdxKorrStand)
            Dim vor As Boolean = (c.AP = punkt)
            If vor OrElse c.hr = 2 Then
                zus.Hin = Addiere(zus.Hin, If(vor, c.Hin, c.Rueck), 1)
            Else
                zus.Hin = Addiere(zus.Hin, c.Hin, -1)
            End If
            If alle2 Then zus.Rueck = Addiere(zus.Rueck, If(vor, c.Rueck, c.Hin), 1)
            punkt = Anderer(c, punkt)
        Next
        If Not alle2 Then zus.Hin.Genau = cNivEnum.eStNivVerfahren.Trigo
        For Each s As clsZWIRNStrecke In {zus.Hin, zus.Rueck}
            If s Is Nothing Then Continue For
            s.AP = If(s Is zus.Hin, hp.AP, hp.EP)
            s.EP = If(s Is zus.Hin, hp.EP, hp.AP)
            If Punktdaten IsNot Nothing Then
                s.PunktA = Punktdaten(s.AP)
                s.PunktE = Punktdaten(s.EP)
            End If
        Next
        Mitteln(zus, True)
        Return zus
    End Function

    ''' <summary>
    ''' Adds the run s (vz -1: against its direction) to the sum ziel, a copy of the first run.
    ''' A correction stays not determined once one part lacks it.
    ''' </summary>
    Private Shared Function Addiere(ByVal ziel As clsZWIRNStrecke, ByVal s As clsZWIRNStrecke, ByVal vz As Integer) As clsZWIRNStrecke
        If ziel Is Nothing Then
            ziel = s.Clone()
            ziel.Verb = New clsZWIRNVerb With {.Temp = 0, .DurchLatte = 0, .MittLatte1 = 0, .MittLatte2 = 0, .MittLatte12 = 0, .TStrich1 = 0, .TStrich2 = 0, .TStrich12 = 0}
            ziel.Dh = 0
            ziel.dhV = 0
            ziel.Weg = 0
            ziel.Anz_Aufst = 0
        End If
        ziel.Dh += vz * s.Dh
        ziel.dhV += vz * s.dhV
        ziel.Weg += s.Weg
        ziel.Anz_Aufst += s.Anz_Aufst
        Dim z As clsZWIRNVerb = ziel.Verb, v As clsZWIRNVerb = s.Verb
        Dim plus As Func(Of Double, Double, Double) = Function(a, b) If(a = clsZWIRNVerb.NICHT_BESTIMMT OrElse b = clsZWIRNVerb.NICHT_BESTIMMT, clsZWIRNVerb.NICHT_BESTIMMT, a + vz * b)
        z.Temp = plus(z.Temp, v.Temp)
        z.DurchLatte = plus(z.DurchLatte, v.DurchLatte)
        z.MittLatte1 = plus(z.MittLatte1, v.MittLatte1)
        z.MittLatte2 = plus(z.MittLatte2, v.MittLatte2)
        z.MittLatte12 = plus(z.MittLatte12, v.MittLatte12)
        z.TStrich1 = plus(z.TStrich1, v.TStrich1)
        z.TStrich2 = plus(z.TStrich2, v.TStrich2)
        z.TStrich12 = plus(z.TStrich12, v.TStrich12)
        Return ziel
    End Function

    ''' <summary>
    ''' Writes FileProtokoll anew, page after page in the order of the page "Dateien und
    ''' Optionen"; a test evaluation stops after the raw accuracy page. The abbreviations come last.
    ''' </summary>
    Private Function SchreibeProtokoll(ByVal test As Boolean) As clsErrCol
        Dim prot As New ClsZWIRNProt With {.Prj = Me, .FileProt = FileProtokoll}
        Dim fehler As New clsErrCol With {.Name = "Fehler bei der Erstellung des Protokolls"}
        Dim schreibe As Action(Of clsErrCol) = Sub(e)
                                                   If e IsNot Nothing Then fehler.AddCol(e)
                                                   e = prot.WriteProtokoll()
                                                   If e IsNot Nothing Then fehler.AddCol(e)
                                               End Sub
        File.Delete(FileProtokoll)
        prot.MakeProtAblauf()
        schreibe(Nothing)
        If ProtModus And ClsZWIRNProt.PROT_HEADERDATEN Then
            prot.MakeProtHD(AllStrecken, gOptPrg.SchlTab, FlgLinie)
            schreibe(Nothing)
        End If
        If ProtModus And ClsZWIRNProt.PROT_EINZELSTRECKE Then
            prot.MakeProtAbschnitt1()
            schreibe(Nothing)
        End If
        If (ProtModus And ClsZWIRNProt.PROT_HINRUECKSTRECKE) AndAlso (ProtModus And ClsZWIRNProt.PROT_FEHLER) Then
            ' The averaged page then shows each run's class, so the accuracy pass runs first.
            Dim genau As clsErrCol = prot.MakeProtAbschnitt3()
            prot.MakeProtAbschnitt2Plus()
            schreibe(Nothing)
            prot.Clear()
            prot.AddCol(genau)
            schreibe(Nothing)
        ElseIf ProtModus And ClsZWIRNProt.PROT_HINRUECKSTRECKE Then
            prot.MakeProtAbschnitt2()
            schreibe(Nothing)
        ElseIf ProtModus And ClsZWIRNProt.PROT_FEHLER Then
            prot.MakeProtAbschnitt3()
            schreibe(Nothing)
        End If
        If Not test Then
            If (ProtModus And ClsZWIRNProt.PROT_KALIBRIERUNG) AndAlso KalsLatten IsNot Nothing Then
                prot.MakeProtAbschnitt4(KalsLatten)
                schreibe(Nothing)
            End If
            If ProtModus And ClsZWIRNProt.PROT_KORR Then schreibe(prot.MakeProtAbschnitt5(New clsErrCol))
            If ProtModus And ClsZWIRNProt.PROT_HP Then
                Dim seite As clsErrCol = prot.MakeProtHPStrecken()
                For Each hp As KeyValuePair(Of clsZWIRNHPStrecke, clsZWIRNHRStrecke) In mHP
                    prot.AddProtHPStrecke(Me, hp.Key, hp.Value, seite)
                Next
                schreibe(Nothing)
            End If
            If (ProtModus And ClsZWIRNProt.PROT_LINIV) AndAlso (WorkModus And Work.TestPrjKorr) Then
                prot.MakeProtLINIV()
                schreibe(Nothing)
            End If
            If ProtModus And ClsZWIRNProt.PROT_FEHLERVERB Then
                prot.MakeProtAbschnitt8()
                schreibe(Nothing)
            End If
        End If
        prot.MakeProtAbkuerzungen()
        schreibe(Nothing)
        If fehler.Count = 0 Then Return Nothing
        Return fehler
    End Function

    ''' <summary>
    ''' One record per LV run (in AP/EP order with WorkModus 2) with the values of the line
    ''' "->LINIV8" of the LINIV page: AP and EP (10 characters each), dh in 1/100 mm (10), S in
    ''' 10 m (4), a blank, the correction state, WS in 1/10 mm (4, "***" from 100, blank for Trigo).
    ''' </summary>
    Private Function SchreibeLINIV() As clsErrCol
        Dim liste As IEnumerable(Of clsZWIRNHRStrecke) = Enumerable.Range(0, LV.Count).Select(Function(i) LV(i))
        If WorkModus And Work.SortLINIV Then liste = liste.OrderBy(Function(s) s.AP & s.EP)
        Dim zeilen As New clsErrCol
        For Each s As clsZWIRNHRStrecke In liste
            Dim trigo As Boolean = (s.Hin.Hd.Genau = cNivEnum.eStNivVerfahren.Trigo)
            Dim bak As Long = CType(If(trigo, s.Hin.dhV, (s.Hin.dhV - s.Rueck.dhV) / 2) * 100000, Long)
            Dim ws As String = ""
            If Not trigo Then ws = If(Math.Abs(CType(s.DiffDh, Integer)) >= 100, "***", Format2(CType(s.DiffDh, Integer), "##0"))
            zeilen.AddString(Left(s.AP, 10) & Left(s.EP, 10) & Format2(bak, "#########0").PadLeft(10) &
                             Format2(CType(s.Weg / 10, Integer), "##0").PadLeft(4) & " " & KorrStaende(s.IdxKorrStand).Kenn & ws.PadLeft(4))
        Next
        Return zeilen.AddToFile(FileLINIV, True)
    End Function

    ''' <summary>
    ''' One record per paired run with the values of the page "gemittelte Strecken", separated by
    ''' ";": AP; EP; dh; WS; S; ZSU; ZSO; AMe (H); AMe (R); Linie (H); Linie (R); Ordnung (H);
    ''' Ordnung (R). Values of a missing back run or unknown limits stay empty.
    ''' </summary>
    Private Function SchreibeNIMEDA() As clsErrCol
        Dim zeilen As New clsErrCol
        For i As Integer = 0 To HRStrecken.Count - 1
            Dim s As clsZWIRNHRStrecke = HRStrecken(i)
            Dim r As clsZWIRNStrecke = s.Rueck
            Dim zs As Boolean = (s.hr = 2 AndAlso Not s.ErlDiffNo)
            zeilen.AddString(String.Join(";", s.AP, s.EP, Format2(s.Dh, "0.00000"), If(r Is Nothing, "", Format2(s.DiffDh, "0")),
                Format2(s.Weg, "0"), If(zs, Format2(s.ErlDiffdHU, "0"), ""), If(zs, Format2(s.ErlDiffdHO, "0"), ""),
                s.Hin.Art_Msg, If(r Is Nothing, "", CStr(r.Art_Msg)), s.Hin.LinieS, If(r Is Nothing, "", r.LinieS),
                s.Hin.Genau, If(r Is Nothing, "", CStr(r.Genau))))
        Next
        Return zeilen.AddToFile(FileNIMEDA, True)
    End Function
End Class
