' Builds the text protocol of a levelling evaluation as fixed-width lines. Each public Make method
' produces one section, a clsErrCol of strings that opens with the shared page header from
' CreateProtZWIRNKopf. The sections read the project held in Prj (strecken lists, correction
' states, work and protocol mode bits) plus the global option and key tables, so Prj must be set
' before any Make call. Each Make method first calls the inherited Clear, then appends its section
' to this instance with Add or AddCol; WriteProtokoll passes the instance's contents to the base
' AddToFile together with FileProt. Lines are laid out by overwriting blank strings with the Mid
' statement, which never changes a string's length, so text running past the line width is cut
' off. MakeProtGenau also stores a class number in each two-way strecke's ErrHaelfte, and
' MakeProtAbschnitt2Plus prints it.
Option Explicit On

Imports FB712EngToolsLib
Imports NivDatenLib


''' <summary>
''' Being a clsErrCol itself, the class gathers the sections its Make methods build, and
''' WriteProtokoll writes that gathered content.
''' </summary>
Public Class ClsZWIRNProt
  Inherits FB712EngToolsLib.clsErrCol

  ''' <summary>
  ''' Bit flags, each a distinct power of two, tested against mPrj.ProtModus with the bitwise And.
  ''' For example, ProtModus 69 = 1 + 4 + 64 selects the Einzelstrecken list, the raw accuracy
  ''' section and the LINIV table rows.
  ''' </summary>
  Public Const PROT_EINZELSTRECKE As Integer = 1
  Public Const PROT_HINRUECKSTRECKE As Integer = 2
  Public Const PROT_FEHLER As Integer = 4
  Public Const PROT_KALIBRIERUNG As Integer = 8
  Public Const PROT_KORR As Integer = 16
  Public Const PROT_HP As Integer = 32
  Public Const PROT_LINIV As Integer = 64
  Public Const PROT_FEHLERVERB As Integer = 128
  Public Const PROT_HEADERDATEN As Integer = 256

  ''' <summary>
  ''' Line widths in characters: 80 for most sections, 132 for the wide tables written by
  ''' AddProtHRStrecke and AddProtHPStrecke.
  ''' </summary>
  Const ZL_HOCH As Integer = 80
  Const ZL_QUER As Integer = 132
  Const ZL_PROTLINIVSTR As Integer = 84


  ''' <summary>
  ''' Project document that every Make method dereferences; it stays Nothing until Prj is assigned.
  ''' </summary>
  Private mPrj As ClsZWIRNDoc
  Private mFileProt As String
  ''' <summary>
  ''' Left margin in spaces. Label columns are computed from it (mProtRand + 1 and up), but several
  ''' table columns elsewhere are fixed numbers that line up with the margin-prefixed literal rules
  ''' only at the default of 8.
  ''' </summary>
  Private mProtRand As Integer = 8
  ''' <summary>
  ''' Page length in lines, used by the line counters in the list sections: a counter restarts at
  ''' its first-row value once another block would pass this length.
  ''' </summary>
  Private ReadOnly mAnzProtZeilen As Integer = 60

  ''' <summary>
  ''' Project whose strecken, modes and correction states feed every section; assign it before
  ''' calling any Make method.
  ''' </summary>
  Public Property Prj() As ClsZWIRNDoc
    Get
      Prj = mPrj
    End Get
    Set(ByVal Value As ClsZWIRNDoc)
      mPrj = Value
    End Set
  End Property

  ''' <summary>
  ''' Target path handed to AddToFile by WriteProtokoll.
  ''' </summary>
  Public Property FileProt() As String
    Get
      FileProt = mFileProt
    End Get
    Set(ByVal Value As String)
      mFileProt = Value
    End Set
  End Property

  ''' <summary>
  ''' Exposes mProtRand; MakeProtHD passes it on as a string to AddRangeWithRand.
  ''' </summary>
  Public Property ProtRand() As Integer
    Get
      ProtRand = mProtRand
    End Get
    Set(ByVal Value As Integer)
      mProtRand = Value
    End Set
  End Property


  ''' <summary>
  ''' Format2 mit abschneiden, wenn max. Zeichenanzahl übersteigen wird
  ''' </summary>
  Private Function Format3(ByVal wert As Object, ByVal f As String) As String
    Dim s As String = modFB712EngTools.Format2(wert, f)
    ' A Format2 result longer than its pattern means the value did not fit, so the whole cell is
    ' filled with asterisks of pattern length. This keeps the Mid write from spilling into the
    ' next column; for example, a 6-character result for "###0" becomes "****".
    If Len(s) > Len(f) Then
      s = New String("*"c, Len(f))
    End If
    Return s
  End Function


  ''' <summary>
  ''' Kopfzeilen für Protokoll erstellen
  ''' </summary>
  ''' <param name="text">Überschrift des Protokollabschnitts</param>
  ''' <param name="seite">Mit oder ohne Seitenumbruch </param>
  ''' <returns>Spaltenvektor mit allen Zeilen als Strings</returns>
  Public Function CreateProtZWIRNKopf(ByVal text As String, ByVal seite As Boolean) As FB712EngToolsLib.clsErrCol
    Dim zl As String
    Dim arr As Integer = ZL_HOCH
    Dim Prot1 As New FB712EngToolsLib.clsErrCol

    '-------------- 25.08.2004 neu Linefeed am Anfang -----------------------
    If seite Then
      ' A form-feed line makes the section start on a new printed page. MakeProtAblauf passes
      ' False, so its header carries no page break.
      Prot1.AddString(ControlChars.FormFeed)
    End If

    ' Rule line: margin spaces, then 80 minus margin dashes, so it ends exactly at column 80.
    Prot1.AddString(New String(" "c, mProtRand) & New String("-"c, arr - mProtRand))
    Prot1.AddString(New String(" "c, mProtRand) & "Zwischenverarbeitung roher Nivellementdaten (ZWIRN)   Verfahren " & System.IO.Path.GetFileNameWithoutExtension(mPrj.FileZWIRN))
    Prot1.AddString(New String(" "c, mProtRand) & New String("-"c, arr - mProtRand))

    ' Title line built on 80 blanks. "Testberechnung" goes at margin+1, the section text at
    ' margin+16 and date/time at margin+54. With margin 8 the text starts at 24 and the date at
    ' 62, leaving 38 characters for the text. The 19-character date string "dd MMM yyyy   HH:mm"
    ' fills 62 to 80.
    zl = New String(" "c, ZL_HOCH)
    ' WorkModus is a set of bits; And with the TestBerechnung flag is nonzero, and therefore True,
    ' only when that bit is set.
    If mPrj.WorkModus And clsZWIRNDoc.Work.TestBerechnung Then Mid(zl, mProtRand + 1) = "Testberechnung"  'mit Rand

    Mid(zl, mProtRand + 16) = text
    Mid(zl, mProtRand + 54) = Format(mPrj.Datum, "dd MMM yyyy") & "   " & Format(mPrj.Datum, "HH:mm")

    Prot1.AddString(zl)
    Prot1.AddString(New String(" "c, mProtRand) & New String("-"c, arr - mProtRand))
    Prot1.AddString("")
    ' The section title becomes the collection's Name; MakeProtAbschnitt4 later replaces the name
    ' on its combined collection.
    Prot1.Name = text

    CreateProtZWIRNKopf = Prot1
  End Function


  ''' <summary>
  ''' Stellt das Protokoll der LINIV-Umsetzung zusammen
  ''' </summary>
  Public Function MakeProtLINIV() As FB712EngToolsLib.clsErrCol
    Dim i As Integer, ihr As Integer, j As Integer
    Dim flgFehlerverb As Boolean = False
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim protLiniv As FB712EngToolsLib.clsErrCol

    ' Inherited Clear runs before the section is built, as in every Make method here.
    Clear()

    ' Header with page break, followed by the chosen correction state and its description.
    protLiniv = CreateProtLINIVKopf("LINIV-Umsetzung")

    j = 11 'Zeilenzähler im Protokoll
    'Felder auswerten
    For i = 0 To mPrj.LV.Count - 1
      mystrecke = mPrj.LV(i)
      If j > mAnzProtZeilen - 9 Then
        'Zeilenzähler zurücksetzen (60 Zeilen je Seite)
        j = 11
      End If

      ihr = mystrecke.Hin.Hd.Art_Msg
      If (Not (ihr = 3 Or ihr = 5 Or ihr = 8 Or ihr = 9)) Then
        ' Any printed strecke whose correction state differs from the project's chosen one sets
        ' the flag for the closing note. The same comparison puts the "*" after K in that
        ' strecke's own table.
        If mystrecke.IdxKorrStand <> mPrj.IdxKorrStand Then
          flgFehlerverb = True
        End If
        ' AddProtLINIVStrecke emits rows only when PROT_LINIV is set in ProtModus. With that bit
        ' clear, the section holds just the header and, possibly, the closing note.
        AddProtLINIVStrecke(mystrecke, protLiniv)
        j = j + 9
      End If
    Next

    ' Second pass: only types 3, 5, 8 and 9, using the same flag and output steps as the first.
    For i = 0 To mPrj.LV.Count - 1
      mystrecke = mPrj.LV(i)
      If j > mAnzProtZeilen - 9 Then
        'Zeilenzähler zurücksetzen (60 Zeilen je Seite)
        j = 11
      End If
      ihr = mystrecke.Hin.Hd.Art_Msg
      If (ihr = 3 Or ihr = 5 Or ihr = 8 Or ihr = 9) Then
        If mystrecke.IdxKorrStand <> mPrj.IdxKorrStand Then
          flgFehlerverb = True
        End If
        AddProtLINIVStrecke(mystrecke, protLiniv)
        j = j + 9
      End If
    Next

    ' One note for the whole section, no matter how many strecken had a different correction
    ' state.
    If flgFehlerverb = True Then
      protLiniv.AddString("")
      protLiniv.AddString("Es konnten nicht alle gewünschten Verbesserungen ermittelt werden")
    End If

    ' Appended with Add, unlike most sections here, which use AddCol.
    Add(protLiniv)

    MakeProtLINIV = protLiniv

  End Function

  ''' <summary>
  ''' Writes one strecke as a small table. The rows are: point line, column header, separator, raw
  ''' values, zero to two correction rows chosen by the strecke's correction state, separator, the
  ''' LINIV8 result row and a closing separator. Each row is an 80-character string carrying "!"
  ''' column marks at the same positions.
  ''' </summary>
  Private Sub AddProtLINIVStrecke(ByVal s As NivDatenLib.clsZWIRNHRStrecke, ByVal rProt As FB712EngToolsLib.clsErrCol)
    Dim zl As String, zl1 As String, zl2 As String, zl3 As String, zl4 As String, zl5 As String 'Hilfsstrings
    Dim Mi, Mr As Integer
    Dim bak As Long
    Dim St As Integer

    Dim s0 As Integer = 1
    Dim st0 As Integer = ZL_HOCH

    ' Hin header accuracy code. When it equals Trigo there is no return measurement, so all Rueck
    ' cells, the averaging in bak and the WS value are skipped.
    St = s.Hin.Hd.Genau
    ' Weg in metres divided by 10 and converted with CType, which rounds to the nearest integer
    ' (ties to even). For example, 1234 m gives 123, printed as "S = 123 [10 m]".
    Mi = CType((s.Weg / 10), Integer)     'Strecke in dm-Messung
    Mr = mProtRand + 1

    'Stellen in der Protokollzeile
    Dim pB As Integer = Mr + 1      'Position der Zusatzbeschriftung
    Dim pH As Integer = Mr + 13     'Position Hin
    Dim pR As Integer = Mr + 29     'Position Rueck
    Dim pC1 As Integer = Mr + 45    'Position Label S(H)
    Dim pC2 As Integer = Mr + 54    'Position Label S(R)
    Dim pD As Integer = Mr + 63     'Position Label K
    Dim pE As Integer = Mr + 67     'Position Label WS

    'Kopfzeile der Tabelle
    zl = New String(" "c, st0)
    Mid(zl, pH) = "!"
    Mid(zl, pR) = "!"
    Mid(zl, pC1) = "!"
    Mid(zl, pC2) = "!"
    Mid(zl, pD) = "!"
    Mid(zl, pE) = "!"

    'Beschriftung
    Mid(zl, pH + 5) = "Hin [m]"
    Mid(zl, pR + 5) = "Rueck [m]"
    Mid(zl, pC1 + 2) = "S(H)[m]"
    Mid(zl, pC2 + 2) = "S(R)[m]"
    Mid(zl, pD + 2) = "K"
    Mid(zl, pE + 2) = "WS"

    'Trennlinie
    zl1 = New String(" "c, mProtRand) & New String("-"c, st0 - mProtRand)
    Mid(zl1, pH) = "!"
    Mid(zl1, pR) = "!"
    Mid(zl1, pC1) = "!"
    Mid(zl1, pC2) = "!"
    Mid(zl1, pD) = "!"
    Mid(zl1, pE) = "!"

    'Messwertzeile
    zl2 = New String(" "c, st0)
    Mid(zl2, pH) = "!"
    Mid(zl2, pR) = "!"
    Mid(zl2, pC1) = "!"
    Mid(zl2, pC2) = "!"
    Mid(zl2, pD) = "!"
    Mid(zl2, pE) = "!"
    Mid(zl2, pB) = "dhg"

    zl3 = New String(" "c, st0)
    Mid(zl3, pH) = "!"
    Mid(zl3, pR) = "!"
    Mid(zl3, pC1) = "!"
    Mid(zl3, pC2) = "!"
    Mid(zl3, pD) = "!"
    Mid(zl3, pE) = "!"

    zl4 = New String(" "c, st0)
    Mid(zl4, pH) = "!"
    Mid(zl4, pR) = "!"
    Mid(zl4, pC1) = "!"
    Mid(zl4, pC2) = "!"
    Mid(zl4, pD) = "!"
    Mid(zl4, pE) = "!"

    'Korrektionszeilen je nach Korrektionszustand
    Select Case mPrj.KorrStaende(s.IdxKorrStand).kenn
      Case "R"
        'nur Rohdaten

      Case "G", "H"
        'nur Temperaturkorrektionen
        s0 = 2
        Mid(zl3, pB) = "Temp Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.Temp, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.Temp, "#0.0000000")
        End If

      Case "D"
        'nur durchschnittliche Lattenmeterkorrektion
        s0 = 2
        Mid(zl3, pB) = "dLM Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.DurchLatte, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.DurchLatte, "#0.0000000")
        End If

      Case "E", "F"
        'durchschnittliche Lattenmeter- und Temperaturkorrektion
        s0 = 3
        Mid(zl3, pB) = "Temp Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.Temp, "#0.0000000")
        Mid(zl4, pB) = "dLM Korr."
        Mid(zl4, pH + 5) = Format2(s.Hin.Verb.DurchLatte, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.Temp, "#0.0000000")
          Mid(zl4, pR + 5) = Format2(s.Rueck.Verb.DurchLatte, "#0.0000000")
        End If

      Case "M"
        'nur mittlere Lattenmeterkorrektion
        s0 = 2
        Mid(zl3, pB) = "mLM Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.MittLatte12, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.MittLatte12, "#0.0000000")
        End If

      Case "N", "O"
        'mittlere Lattenmeter- und Temperaturkorrektion
        s0 = 3
        Mid(zl3, pB) = "Temp Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.Temp, "#0.0000000")
        Mid(zl4, pB) = "mLM Korr."
        Mid(zl4, pH + 5) = Format2(s.Hin.Verb.MittLatte12, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.Temp, "#0.0000000")
          Mid(zl4, pR + 5) = Format2(s.Rueck.Verb.MittLatte12, "#0.0000000")
        End If

      Case "S"
        'Teilstrichkorrektion
        s0 = 2
        Mid(zl3, pB) = "TStr Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.TStrich12, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.TStrich12, "#0.0000000")
        End If

      Case "T", "U"
        'Teilstrich- und Temperaturkorrektion
        s0 = 3
        Mid(zl3, pB) = "Temp Korr."
        Mid(zl3, pH + 5) = Format2(s.Hin.Verb.Temp, "#0.0000000")
        Mid(zl4, pB) = "TStrich Korr."
        Mid(zl4, pH + 5) = Format2(s.Hin.Verb.TStrich12, "#0.0000000")
        If St <> cNivEnum.eStNivVerfahren.Trigo Then
          Mid(zl3, pR + 5) = Format2(s.Rueck.Verb.Temp, "#0.0000000")
          Mid(zl4, pR + 5) = Format2(s.Rueck.Verb.TStrich12, "#0.0000000")
        End If
    End Select

    ' bak is the LINIV value in 1/100 mm. For a two-way strecke it is the mean of Hin.dhV and the
    ' negated Rueck.dhV, times 100000. Example: Hin.dhV 1.23456 and Rueck.dhV -1.23460 give
    ' (2.46916 / 2) * 100000 = 123458. Trigo uses Hin.dhV alone, and CType to Long rounds.
    If St <> cNivEnum.eStNivVerfahren.Trigo Then
      bak = CType((((s.Hin.dhV - s.Rueck.dhV) / 2) * 100000), Long)
    Else
      bak = CType(((s.Hin.dhV * 100000)), Long)
    End If

    ' All the strings above are built regardless; nothing reaches rProt unless the PROT_LINIV bit
    ' is set.
    If (mPrj.ProtModus And PROT_LINIV) Then
      rProt.AddString("")

      'Punktbezeichnungen
      zl5 = New String(" "c, st0)
      ' AP's first ten characters fill Mr+1 to Mr+10 in two five-character pieces, "-" sits at
      ' Mr+12, and EP's first ten characters fill Mr+14 to Mr+23. The measurement type follows at
      ' Mr+62 (71 to 80 at the default margin).
      Mid(zl5, Mr + 12) = "-"
      Mid(zl5, Mr + 1) = Mid(s.AP, 1, 5)
      Mid(zl5, Mr + 6) = Mid(s.AP, 6, 5)
      Mid(zl5, Mr + 14) = Mid(s.EP, 1, 5)
      Mid(zl5, Mr + 19) = Mid(s.EP, 6, 5)
      Mid(zl5, (Mr + 62)) = "Messart: " & s.Hin.Hd.Art_Msg
      rProt.AddString(zl5)
      If St <> cNivEnum.eStNivVerfahren.Trigo Then
        ' A WS outside ErlDiffdHU to ErlDiffdHO puts "*" right after the WS label at pE+4, which
        ' is column 80 at the default margin; the legend explains it as "WS*".
        If s.DiffDh < s.ErlDiffdHU Or s.DiffDh > s.ErlDiffdHO Then Mid(zl, (pE + 4)) = "*"
      End If
      ' "*" after the K label when this strecke's correction state is not the project's chosen
      ' one; this matches "K*" in the abbreviation list.
      If mPrj.IdxKorrStand <> s.IdxKorrStand Then Mid(zl, (pD + 3)) = "*"
      rProt.AddString(zl)
      rProt.AddString(zl1)

      'Messwerte
      Mid(zl2, pH + 2) = Format2(s.Hin.Dh, "####0.00000")
      Mid(zl2, pC1 + 2) = Format2(s.Hin.Weg, "###0")
      If St <> cNivEnum.eStNivVerfahren.Trigo Then
        Mid(zl2, (pR + 2)) = Format2(s.Rueck.Dh, "####0.00000")
        Mid(zl2, (pC2 + 2)) = Format2(s.Rueck.Weg, "###0")
      End If
      Mid(zl2, pH) = "!"
      Mid(zl2, pR) = "!"
      Mid(zl2, pC1) = "!"
      Mid(zl2, pC2) = "!"
      Mid(zl2, pD) = "!"
      Mid(zl2, pE) = "!"
      rProt.AddString(zl2)

      ' Correction rows are printed according to s0, so a state with one correction omits zl4 and
      ' raw-only omits both.
      If s0 > 1 Then rProt.AddString(zl3)
      If s0 > 2 Then rProt.AddString(zl4)
      rProt.AddString(zl1)

      ' zl2 is reused for the result row and rebuilt from blanks, so no raw values carry over.
      zl2 = New String(" "c, st0)
      Mid(zl2, pH) = "!"
      Mid(zl2, pR) = "!"
      Mid(zl2, pC1) = "!"
      Mid(zl2, pC2) = "!"
      Mid(zl2, pD) = "!"
      Mid(zl2, pE) = "!"
      Mid(zl2, pB) = "->LINIV8"
      ' The label is "dhg" (uncorrected) when the strecke's correction state index is 1 and "dhk"
      ' otherwise; MakeProtGenau uses the same index-1 rule for its "ohne Korrektionen" wording.
      If s.IdxKorrStand = 1 Then
        Mid(zl2, pH + 2) = "dhg ="
      Else
        Mid(zl2, pH + 2) = "dhk ="
      End If
      ' Value starts at pH+7, followed by the unit text.
      Mid(zl2, pH + 7) = Format2(bak, "#########0") & " [1/100 mm]"
      Mid(zl2, pC1 + 2) = "S ="
      Mid(zl2, (pC1 + 7)) = Format2(Mi, "##0") & " [10 m]"
      ' The Kenn is read from the strecke's own correction state, which can differ from the
      ' project's one shown in the header.
      Mid(zl2, (pD + 2)) = mPrj.KorrStaende(s.IdxKorrStand).Kenn

      If St <> cNivEnum.eStNivVerfahren.Trigo Then
        ' The WS cell spans only three characters (pE+2 to pE+4), so |ws| of 100 or more prints
        ' "***". CType rounds first: DiffDh 99.6 becomes 100 and prints "***", while 99.4 prints
        ' 99.
        Dim ws As Integer = CType(s.DiffDh, Integer)
        'check Difdh in Grenzen und ggf. *** eintragen
        If (Math.Abs(ws) >= 100) Then
          Mid(zl2, (pE + 2)) = "***"
        Else
          Mid(zl2, (pE + 2)) = Format2(ws, "##0")
        End If
      End If
      rProt.AddString(zl2)
      rProt.AddString(zl1)

    End If
  End Sub

  ''' <summary>
  ''' Page-breaking section header followed by the project's chosen correction state: its Kenn and
  ''' its descriptive text, both read from KorrStaende at mPrj.IdxKorrStand.
  ''' </summary>
  Private Function CreateProtLINIVKopf(ByVal strKopf As String) As FB712EngToolsLib.clsErrCol
    Dim rProt As FB712EngToolsLib.clsErrCol

    rProt = CreateProtZWIRNKopf(strKopf, True)
    rProt.AddString(New String(" "c, mProtRand) & "Gewählter Korrektionszustand (K): " & mPrj.KorrStaende(mPrj.IdxKorrStand).Kenn)
    rProt.AddString("")
    rProt.AddString(New String(" "c, mProtRand) & "Dies entspricht Höhenunterschieden aus Nivellementdaten mit folgender Korrektion:")
    rProt.AddString(New String(" "c, mProtRand) & mPrj.KorrStaende(mPrj.IdxKorrStand).text)
    rProt.AddString("")

    CreateProtLINIVKopf = rProt
  End Function

  ''' <summary>
  ''' Builds the calibration section from the used entries of Kals, two latte blocks per page. If
  ''' there are none, it prints a single page saying no calibration data is present or used. The
  ''' combined collection is named, added to the instance and returned.
  ''' </summary>
  Public Function MakeProtAbschnitt4(ByVal Kals As NivDatenLib.clsKalsLatten) As clsErrCol

    Dim klat As NivDatenLib.clsKalLatte
    Dim protA4 As FB712EngToolsLib.clsErrCol = Nothing
    Dim allprot As New FB712EngToolsLib.clsErrCol
    Dim i As Integer
    Dim cnt As Integer

    Clear()

    If Not Kals Is Nothing Then
      If Kals.Count > 0 Then
        For i = 0 To Kals.Count - 1
          klat = Kals(i)
          If klat.Used Then
            ' A new page header precedes every second used latte. With three used entries, headers
            ' come before the first and the third. Unused entries do not advance cnt and add
            ' nothing.
            If (cnt Mod 2) = 0 Then
              protA4 = CreateProtZWIRNKopf("Kalibrierdaten", True)
              allprot.AddCol(protA4)
            End If
            allprot.AddCol(CreateProtKalibNeu(klat))
            cnt += 1
          End If
        Next i
      Else
        ' Empty list: a header and a message replace the empty collection.
        allprot = CreateProtZWIRNKopf("Kalibrierdaten", True)
        allprot.AddString("")
        allprot.AddString(New String(" "c, mProtRand) & "Keine Kalibrierdaten vorhanden bzw. verwendet")
      End If
    Else
      allprot = CreateProtZWIRNKopf("Kalibrierdaten", True)
      allprot.AddString("")
      allprot.AddString(New String(" "c, mProtRand) & "Keine Kalibrierdaten vorhanden bzw. verwendet")
    End If

    ' The list had entries but none was used, so nothing was added; the same message page is
    ' produced as for a missing list.
    If allprot.Count = 0 Then
      allprot = CreateProtZWIRNKopf("Kalibrierdaten", True)
      allprot.AddString("")
      allprot.AddString(New String(" "c, mProtRand) & "Keine Kalibrierdaten vorhanden bzw. verwendet")
    End If
    ' Name is set on whichever collection survived, overriding the header title set by
    ' CreateProtZWIRNKopf.
    allprot.Name = "Kalibrierdaten"

    Me.AddCol(allprot)

    MakeProtAbschnitt4 = allprot
  End Function

  ''' <summary>
  ''' Writes the per-strecke header and correction tables into the caller's rProt, then adds rProt
  ''' itself to this instance. The return value collects the error collections reported by
  ''' AddProtHRStrecke; it is Nothing when none occurred.
  ''' </summary>
  Public Function MakeProtAbschnitt5(ByVal rProt As clsErrCol) As clsErrCol
    Dim i As Integer
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim allssp As New FB712EngToolsLib.clsErrCol
    Dim prots As FB712EngToolsLib.clsErrCol = Nothing

    Clear()
    ' The section header goes into rProt first, so the first strecke shares its page.
    Dim protKor As FB712EngToolsLib.clsErrCol = CreateProtZWIRNKopf("Korrektionen", True)
    rProt.AddCol(protKor)
    For i = 0 To mPrj.HRStrecken.Count - 1
      Try
        ' Form feed before every strecke except the first, so each further strecke starts on a new
        ' page.
        If i > 0 Then
          rProt.AddString(ControlChars.FormFeed)
        End If
        mystrecke = mPrj.HRStrecken(i)
        ' AddProtHRStrecke returns Nothing on success; only actual error collections are gathered.
        prots = AddProtHRStrecke(mystrecke, rProt)

        If prots IsNot Nothing Then
          allssp.Add(prots)
        End If
      Catch
        MsgBox("Error")
      End Try
    Next i
    Me.AddCol(rProt)
    ' Callers can test the result for Nothing to see whether any strecke failed.
    If allssp.Count = 0 Then
      allssp = Nothing
    Else
      allssp.Name = "Fehler bei Erstellung des Protokolls bzgl. Korrektionen"
    End If

    MakeProtAbschnitt5 = allssp
  End Function


  ''' <summary>
  ''' Genauigkeitsbetrachtung mit bereinigten Messungen
  ''' </summary>
  Public Function MakeProtAbschnitt8() As clsErrCol
    ' Accuracy check on the cleaned list mPrj.LV, labelled with the project's chosen correction
    ' state.
    Return MakeProtGenau(mPrj.IdxKorrStand, True)
  End Function


  ''' <summary>
  ''' Writes the two-column header-and-corrections table for one Hin/Rueck strecke into rProt, 132
  ''' characters wide. Every data row has a label at Ze, "!" at Hi, the Hin value at Hi+2, "!" at
  ''' Ri, the Rueck value at Ri+2 (only when hr = 2) and "!" at Di. The returned collection is
  ''' Nothing unless a runtime error occurred.
  ''' </summary>
  Private Function AddProtHRStrecke(ByVal rHRStrecke As NivDatenLib.clsZWIRNHRStrecke, ByVal rProt As FB712EngToolsLib.clsErrCol) As clsErrCol
    ' Any runtime error, such as CInt on a non-digit LinieS character, jumps to Fehlerbehandlung.
    ' Rows already added stay in rProt and the remaining rows are skipped.
    On Error GoTo Fehlerbehandlung

    Dim allProt As New FB712EngToolsLib.clsErrCol
    Dim s, l1 As String 'Hilfszeile
    Dim slatte As String = " (Bolzenlatte)"
    Dim Ze As Integer 'Zeilenanfang/Überschriften
    Dim Hi As Integer 'H-Anfang
    Dim Ri As Integer 'R-Anfang
    Dim Di As Integer 'Tabellenende
    Dim Zl As Integer 'Zeilenlänge
    Dim nLattebei, nLattebeiR As Integer

    s = New String(" "c, Zl)
    Zl = ZL_QUER
    Ze = mProtRand + 1
    ' Hi 42, Ri 77 and Di 112 are absolute columns. They match the "!" of the literal rule lines
    ' only at margin 8: 8 + 34 = 42, then 35 more each time.
    Hi = 42
    Ri = 77
    Di = 112

    rProt.AddString("")
    ' Point names are shown as their first ten characters, "/", then the eleventh character.
    rProt.AddString(New String(" "c, mProtRand) & Mid(rHRStrecke.AP, 1, 10) & "/" & Mid(rHRStrecke.AP, 11, 1) _
                    & " - " & Mid(rHRStrecke.EP, 1, 10) & "/" & Mid(rHRStrecke.EP, 11, 1))
    rProt.AddString("")
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------!----------------------------------!----------------------------------!")
    rProt.AddString(New String(" "c, mProtRand) & "      Headerdaten                !          Hinmessung              !         Rueckmessung             !")
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------!----------------------------------!----------------------------------!")
    rProt.AddString(New String(" "c, mProtRand) & "                                 !                                  !                                  !")


    'AUFTRAGGEBER
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Auftraggeber"
    Mid(s, Hi) = "!"
    ' The client comes from the project key, not from the strecke, so both columns show the same
    ' value.
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetStelle(mPrj.KeyAuftraggeber)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then Mid(s, Ri + 2) = gOptPrg.SchlTab.GetStelle(mPrj.KeyAuftraggeber)
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'MESSSTELLE
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Messungsstelle"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetStelleByBeob(rHRStrecke.Hin.Beob)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then Mid(s, (Ri + 2)) = gOptPrg.SchlTab.GetStelleByBeob(rHRStrecke.Rueck.Beob)
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Beobachter
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Beobachter"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetBeob(rHRStrecke.Hin.Beob)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, Ri + 2) = gOptPrg.SchlTab.GetBeob(rHRStrecke.Rueck.Beob)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'DATUM/ZEIT
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Datum            /Zeit"
    Mid(s, Hi) = "!"
    ' Datum is split 2.2.4 with dots and ZeitB's first four characters as 2.2: "01022003" becomes
    ' "01.02.2003" and "0930" becomes "/ 09.30" at Hi+15.
    Mid(s, Hi + 2) = Mid(rHRStrecke.Hin.Datum, 1, 2) & "." & Mid(rHRStrecke.Hin.Datum, 3, 2) & "." & Mid(rHRStrecke.Hin.Datum, 5, 4)
    Mid(s, (Hi + 15)) = "/ " & Mid(rHRStrecke.Hin.ZeitB, 1, 2) & "." & Mid(rHRStrecke.Hin.ZeitB, 3, 2)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 2)) = Mid(rHRStrecke.Rueck.Datum, 1, 2) & "." & Mid(rHRStrecke.Rueck.Datum, 3, 2) & "." & Mid(rHRStrecke.Rueck.Datum, 5, 4)
      Mid(s, (Ri + 15)) = "/ " & Mid(rHRStrecke.Rueck.ZeitB, 1, 2) & "." & Mid(rHRStrecke.Rueck.ZeitB, 3, 2)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'INSTRUMENTENTYP
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Instrumententyp"
    Mid(s, Hi) = "!"
    ' The instrument key first yields a type number, and the type text is looked up from that
    ' number.
    Dim typnr As Integer = gOptPrg.SchlTab.GetInstrTypNr(rHRStrecke.Hin.Instr)
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetInstrTyp(typnr)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      typnr = gOptPrg.SchlTab.GetInstrTypNr(rHRStrecke.Rueck.Instr)
      Mid(s, Ri + 2) = gOptPrg.SchlTab.GetInstrTyp(typnr)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'INSTRUMENTENNUMMER
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Instrumentennummer"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetInstrNr(rHRStrecke.Hin.Instr)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 2)) = gOptPrg.SchlTab.GetInstrNr(rHRStrecke.Rueck.Instr)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    Dim LattenNr1_H As String
    Dim LattenNr2_H As String
    Dim LattenTyp1_H As String
    Dim LattenTyp2_H As String

    ' Number and type of both lattes of the Hin latte pair. The location code La_Stand below
    ' either copies one pair onto the other (codes 3 and 4) or picks, by string comparison, which
    ' latte gets " (Bolzenlatte)" (codes 2 and 1). Any other code leaves nLattebei 0, so no suffix
    ' is added.
    LattenNr1_H = gOptPrg.SchlTab.GetLatte1Nr(rHRStrecke.Hin.Latten)
    LattenNr2_H = gOptPrg.SchlTab.GetLatte2Nr(rHRStrecke.Hin.Latten)
    LattenTyp1_H = gOptPrg.SchlTab.GetLatte1Typ(rHRStrecke.Hin.Latten)
    LattenTyp2_H = gOptPrg.SchlTab.GetLatte2Typ(rHRStrecke.Hin.Latten)

    'LATTENPAARSTANDORT
    If rHRStrecke.Hin.La_Stand = 3 Then 'Schlüssel 3 bedeutet Latte2 vorne
      If LattenNr2_H < LattenNr1_H Then
        LattenNr1_H = LattenNr2_H
        LattenTyp1_H = LattenTyp2_H
      Else
        LattenNr2_H = LattenNr1_H
        LattenTyp2_H = LattenTyp1_H
      End If
    ElseIf rHRStrecke.Hin.La_Stand = 4 Then 'Latte1 vorn

      If LattenNr1_H > LattenNr2_H Then
        LattenNr2_H = LattenNr1_H
        LattenTyp2_H = LattenTyp1_H
      Else
        LattenNr1_H = LattenNr2_H
        LattenTyp1_H = LattenTyp2_H
      End If
    ElseIf rHRStrecke.Hin.La_Stand = 2 Then
      ' Strings are compared ordinally. With La_Stand 2 and numbers "123" and "456", latte 2 is
      ' picked because "456" > "123"; La_Stand 1 picks latte 1 for the same pair. Note that "9"
      ' sorts after "10".
      If LattenNr2_H > LattenNr1_H Then
        nLattebei = 2
      Else
        nLattebei = 1
      End If
    ElseIf rHRStrecke.Hin.La_Stand = 1 Then
      If LattenNr2_H < LattenNr1_H Then
        nLattebei = 2
      Else
        nLattebei = 1
      End If

    End If

    Dim LattenNr1_R As String
    Dim LattenNr2_R As String
    Dim LattenTyp1_R As String
    Dim LattenTyp2_R As String

    ' Same selection for the Rueck latte pair, done only for two-way strecken; its result goes to
    ' nLattebeiR.
    If rHRStrecke.hr = 2 Then
      LattenNr1_R = gOptPrg.SchlTab.GetLatte1Nr(rHRStrecke.Rueck.Latten)
      LattenNr2_R = gOptPrg.SchlTab.GetLatte2Nr(rHRStrecke.Rueck.Latten)
      LattenTyp1_R = gOptPrg.SchlTab.GetLatte1Typ(rHRStrecke.Rueck.Latten)
      LattenTyp2_R = gOptPrg.SchlTab.GetLatte2Typ(rHRStrecke.Rueck.Latten)

      'LATTENPAARSTANDORT
      If rHRStrecke.Rueck.La_Stand = 3 Then
        If LattenNr2_R < LattenNr1_R Then
          LattenNr1_R = LattenNr2_R
          LattenTyp1_R = LattenTyp2_R
        Else
          LattenNr2_R = LattenNr1_R
          LattenTyp2_R = LattenTyp1_R
        End If
      ElseIf rHRStrecke.Rueck.La_Stand = 4 Then 'Latte1 vorn
        If LattenNr1_R > LattenNr2_R Then
          LattenNr1_R = LattenNr2_R
          LattenTyp1_R = LattenTyp2_R
        Else
          LattenNr2_R = LattenNr1_R
          LattenTyp2_R = LattenTyp1_R
        End If
      ElseIf rHRStrecke.Rueck.La_Stand = 2 Then
        If LattenNr2_R > LattenNr1_R Then
          nLattebeiR = 2
        Else
          nLattebeiR = 1
        End If
      ElseIf rHRStrecke.Rueck.La_Stand = 1 Then
        If LattenNr2_R < LattenNr1_R Then
          nLattebeiR = 2
        Else
          nLattebeiR = 1
        End If
      End If
    End If

    ' The type and number rows query the key table again instead of using the locals above; only
    ' nLattebei and nLattebeiR carry over.
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Lattentyp1"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetLatte1Typ(rHRStrecke.Hin.Latten)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, Ri + 2) = gOptPrg.SchlTab.GetLatte1Typ(rHRStrecke.Rueck.Latten)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Lattennummer1
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Lattennummer1"
    Mid(s, Hi) = "!"
    l1 = gOptPrg.SchlTab.GetLatte1Nr(rHRStrecke.Hin.Latten)                'Hinmessung
    ' Suffix goes on latte 1 when the La_Stand selection picked it.
    If nLattebei = 1 Then l1 = l1 & slatte
    Mid(s, Hi + 2) = l1
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      l1 = gOptPrg.SchlTab.GetLatte1Nr(rHRStrecke.Rueck.Latten)            'Rueckmessung
      If nLattebeiR = 1 Then l1 = l1 & slatte
      Mid(s, (Ri + 2)) = l1
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'LATTENTYP2
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Lattentyp2"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = gOptPrg.SchlTab.GetLatte2Typ(rHRStrecke.Hin.Latten)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 2)) = gOptPrg.SchlTab.GetLatte2Typ(rHRStrecke.Rueck.Latten)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Lattennummer2
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Lattennummer2"
    Mid(s, Hi) = "!"
    l1 = gOptPrg.SchlTab.GetLatte2Nr(rHRStrecke.Hin.Latten)
    If nLattebei = 2 Then l1 = l1 & slatte
    Mid(s, (Hi + 2)) = l1
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      l1 = gOptPrg.SchlTab.GetLatte2Nr(rHRStrecke.Rueck.Latten)
      If nLattebeiR = 2 Then l1 = l1 & slatte
      Mid(s, Ri + 2) = l1
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)


    'Temperatur °C
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Temperatur bei der Messung (°C)"
    Mid(s, Hi) = "!"
    ' The stored temperature code is converted by GetRealTemp before printing.
    Mid(s, Hi + 2) = NivDatenLib.clsNivSchlTab.GetRealTemp(rHRStrecke.Hin.Lu_Temp).ToString()
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 2)) = NivDatenLib.clsNivSchlTab.GetRealTemp(rHRStrecke.Rueck.Lu_Temp).ToString()
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Ablesefolge(n)
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Ablesefolge(n)"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = NivDatenLib.clsNivSchlTab.GetAblFolge(rHRStrecke.Hin.AblFolge)
    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, Ri + 2) = NivDatenLib.clsNivSchlTab.GetAblFolge(rHRStrecke.Rueck.AblFolge)
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Meßgenauigkeit
    s = New String(" "c, Zl)
    ' The accuracy row is the only one that flags a missing return measurement.
    Mid(s, Ze) = "Meßgenauigkeit(ZS)"
    Mid(s, Hi) = "!"
    Mid(s, Hi + 2) = NivDatenLib.clsNivSchlTab.GetGenau(rHRStrecke.Hin.Genau)

    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 2)) = NivDatenLib.clsNivSchlTab.GetGenau(rHRStrecke.Rueck.Genau)

    ElseIf rHRStrecke.Hin.Genau <> cNivEnum.eStNivVerfahren.Trigo Then
      ' No Rueck and Hin not Trigo: the Rueck cell shows "*** fehlt ***", indented seven more
      ' places.
      Mid(s, (Ri + 2 + 7)) = "*** fehlt ***"
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'LINIENNUMMER
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Liniennummer(n)"
    Mid(s, Hi) = "!"
    Dim Lx1 As Integer 'Linie oder Schleife?
    ' Unless FlgLinie is set, LinieS is parsed. Character 1 is a type shown in parentheses, and
    ' characters 2-4 go to Hi+5. Type 3 copies characters 5-6 as they are to Hi+8; other types
    ' turn characters 5-6 into a letter at Hi+9 (1 gives "a", 2 gives "b", 0 nothing). Example:
    ' "112302" gives "(1)" at 44, "123" at 47 and "b" at 51.
    If Not mPrj.FlgLinie Then
      Lx1 = CInt(Mid(rHRStrecke.Hin.LinieS, 1, 1))
      Mid(s, Hi + 2) = "(" & Lx1 & ")"
      Mid(s, Hi + 5) = Mid(rHRStrecke.Hin.LinieS, 2, 3)
      If Lx1 = 3 Then
        Mid(s, Hi + 8) = Mid(rHRStrecke.Hin.LinieS, 5, 2) '21.12.2004 Schleifen
      Else
        Lx1 = CInt(Mid(rHRStrecke.Hin.LinieS, 5, 2))
        If Lx1 > 0 Then Mid(s, (Hi + 9)) = (Chr(Asc("a") + Lx1 - 1))
      End If
    Else
      Mid(s, Hi + 2) = rHRStrecke.Hin.LinieS
    End If

    Mid(s, Ri) = "!"
    If rHRStrecke.hr = 2 Then
      ' The same parsing applies to the Rueck line string.
      If Not mPrj.FlgLinie Then
        Lx1 = CInt(Mid(rHRStrecke.Rueck.LinieS, 1, 1))
        Mid(s, (Ri + 2)) = "(" & Lx1 & ")"
        Mid(s, Ri + 5) = Mid(rHRStrecke.Rueck.LinieS, 2, 3)
        If Lx1 = 3 Then
          Mid(s, Ri + 8) = Mid(rHRStrecke.Rueck.LinieS, 5, 2) '21.12.2004 Schleifen
        Else
          Lx1 = CInt(Mid(rHRStrecke.Rueck.LinieS, 5, 2))
          If Lx1 > 0 Then Mid(s, Ri + 9) = (Chr(Asc("a") + Lx1 - 1))
        End If
      Else
        Mid(s, (Ri + 2)) = rHRStrecke.Rueck.LinieS
      End If
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Roh-Werte
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------!----------------------------------!----------------------------------!")
    rProt.AddString(New String(" "c, mProtRand) & "                                 !                                  !                                  !")
    rProt.AddString(New String(" "c, mProtRand) & "      Roh- bzw. Korrekturdaten   !                                  !                                  !")
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------!----------------------------------!----------------------------------!")
    rProt.AddString(New String(" "c, mProtRand) & "                                 !                                  !                                  !")

    s = New String(" "c, Zl)
    Mid(s, Ze) = "S (m)"
    Mid(s, Hi) = "!"
    ' Distances and dh values are right-aligned by their patterns at Hi+11 and Hi+8; the Rueck
    ' values are offset the same way from Ri.
    Mid(s, (Hi + 11)) = Format2(rHRStrecke.Hin.Weg, "###0")
    Mid(s, (Ri)) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 11)) = Format2(rHRStrecke.Rueck.Weg, "###0")
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'dhg
    s = New String(" "c, Zl)
    Mid(s, Ze) = "dhg (m)"
    Mid(s, Hi) = "!"
    Mid(s, (Hi + 8)) = Format2(rHRStrecke.Hin.Dh, "###0.00000")
    Mid(s, (Ri)) = "!"
    If rHRStrecke.hr = 2 Then
      Mid(s, (Ri + 8)) = Format2(rHRStrecke.Rueck.Dh, "###0.00000")
    End If
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Temperaturkorr
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Temperaturkorrektionen (m)"
    Mid(s, Hi) = "!"
    ' NICHT_BESTIMMT leaves the cell blank, and every correction row below treats it the
    ' same way.
    If rHRStrecke.Hin.Verb.Temp <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.Temp, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.Temp <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.Temp, "#0.0000000")
    End If
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Durchschnitt
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Durchschn. Lattenkorr. (m)"
    Mid(s, Hi) = "!"
    If rHRStrecke.Hin.Verb.DurchLatte <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.DurchLatte, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.DurchLatte <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.DurchLatte, "#0.0000000")
    End If
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'Mittlere Lattenkorrektionen
    s = New String(" "c, Zl)
    ' The heading row has no values; the two following rows hold the small- and large-graduation
    ' values.
    Mid(s, Ze) = ("Mittlere Lattenkorr. (m)")
    Mid(s, Hi) = "!"
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    s = New String(" "c, Zl)
    Mid(s, Ze) = ("     ( kleine Teilung )")
    Mid(s, Hi) = "!"
    If rHRStrecke.Hin.Verb.MittLatte1 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.MittLatte1, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.MittLatte1 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.MittLatte1, "#0.0000000")
    End If
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    s = New String(" "c, Zl)
    Mid(s, Ze) = ("     ( grosse Teilung )")
    Mid(s, Hi) = "!"
    If rHRStrecke.Hin.Verb.MittLatte2 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.MittLatte2, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.MittLatte2 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.MittLatte2, "#0.0000000")
    End If
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    'TEILSTRICHkorrektion
    s = New String(" "c, Zl)
    Mid(s, Ze) = "Teilstrichkorrektion"
    Mid(s, Hi) = "!"
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    s = New String(" "c, Zl)
    Mid(s, Ze) = ("     ( kleine Teilung )")
    Mid(s, Hi) = "!"
    If rHRStrecke.Hin.Verb.TStrich1 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.TStrich1, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.TStrich1 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.TStrich1, "#0.0000000")
    End If
    Mid(s, (Ri)) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    s = New String(" "c, Zl)
    Mid(s, Ze) = ("     ( grosse Teilung )")
    Mid(s, Hi) = "!"
    If rHRStrecke.Hin.Verb.TStrich2 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Hi + 10)) = Format2(rHRStrecke.Hin.Verb.TStrich2, "#0.0000000")
    End If
    If rHRStrecke.hr = 2 AndAlso rHRStrecke.Rueck.Verb.TStrich2 <> clsZWIRNVerb.NICHT_BESTIMMT Then
      Mid(s, (Ri + 10)) = Format2(rHRStrecke.Rueck.Verb.TStrich2, "#0.0000000")
    End If

    Mid(s, Ri) = "!"
    Mid(s, Di) = "!"
    rProt.AddString(s)

    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------!----------------------------------!----------------------------------!")

    ' The normal path jumps over the handler so no error line is added.
    GoTo Ende

' Reached only through On Error; it records one generic message.
Fehlerbehandlung:
    allProt.AddString("Allgemeiner Fehler in der Funktion MakeProtHRStrecke")
' Shared exit: an empty error collection becomes Nothing, otherwise it is named for the caller.
Ende: 'Rückgabeparameter setzen
    If allProt.Count = 0 Then
      allProt = Nothing
    Else
      allProt.Name = "Fehler bei der Erstellung des Protokolls für Hin-und Rückmessungen"
    End If

    Return allProt

  End Function
  ''' <summary>
  ''' Lists every entry of mPrj.HRStrecken with NonAkt False as a "from - to" line under its own
  ''' header, then adds the section to the instance.
  ''' </summary>
  Public Function MakeProtHPStrecken() As FB712EngToolsLib.clsErrCol
    Dim i As Integer
    Dim s As String
    Dim Zz As Integer
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim protHP As FB712EngToolsLib.clsErrCol

    Clear()

    protHP = CreateProtZWIRNKopf("Hilfspunkteliminierung", True)

    Zz = mProtRand + 1
    protHP.AddString(New String(" "c, mProtRand) & "Auflistung aller Hilfspunktstrecken")
    protHP.AddString("")
    protHP.AddString(New String(" "c, mProtRand) & "von            nach")
    protHP.AddString(New String(" "c, mProtRand) & "---------------------------")
    For i = 0 To mPrj.HRStrecken.Count - 1
      mystrecke = mPrj.HRStrecken(i)
      If mystrecke.NonAkt = False Then
        s = New String(" "c, ZL_HOCH)
        ' "-" goes at Zz+13; AP's first ten characters, "/" and last character fill Zz to Zz+11,
        ' and EP follows at Zz+15. Right(…, 1) matches the Mid(…, 11, 1) used elsewhere only when
        ' the name has exactly 11 characters.
        Mid(s, Zz + 13) = "-"
        Mid(s, Zz) = Left(mystrecke.AP, 10) & "/" & Right(mystrecke.AP, 1)
        Mid(s, Zz + 15) = Left(mystrecke.EP, 10) & "/" & Right(mystrecke.EP, 1)
        protHP.AddString(s)
      End If
    Next i

    Me.AddCol(protHP)

    MakeProtHPStrecken = protHP
  End Function

  ''' <summary>
  ''' Erzeugt das Protokoll für die Kalibrierwerte einer Latte
  ''' </summary>
  ''' <param name="klatte">Daten der Kalibrierlatte</param>
  ''' <returns>Spaltenvektor mit Protokoll</returns>
  Private Function CreateProtKalibNeu(ByVal klatte As NivDatenLib.clsKalLatte) As FB712EngToolsLib.clsErrCol
    Dim Lx As Integer
    Dim ProtKalibLine As New FB712EngToolsLib.clsErrCol 'Rohprotokoll

    ProtKalibLine.AddString("")
    ' The latte number goes through CInt, so a non-numeric number raises an exception here.
    Lx = mPrj.GetLattenpaar(CInt(klatte.Latte.Nr))
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Lattenpaarschlüssel        :             " & modFB712EngTools.Format2(Lx, "#####0"))
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Lattennummer               :             " & modFB712EngTools.FormatStr(klatte.Latte.Nr, 6))
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Lattentyp                  :    " & modFB712EngTools.FormatStr(klatte.Latte.Typ, 15))

    ' The file line is written only when a calibration file is set, and the path is stripped to
    ' the file name.
    If klatte.FileKal <> "" Then
      Dim s As String = System.IO.Path.GetFileName(klatte.FileKal)
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibrierdatei             :        " & s)
    End If
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibrierstelle            :    " & modFB712EngTools.FormatStr(klatte.Eichstelle, 15))
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibrierdatum             :         " & modFB712EngTools.FormatStr(klatte.Datum, 10))
    ProtKalibLine.AddString("")
    ProtKalibLine.AddString("")

    ProtKalibLine.AddString(New String(" "c, mProtRand) & "Ausdehnungskoeffizient     :    " & modFB712EngTools.FormatStr(klatte.KoeffWert, 3) & "   * 10** -7")
    ' KoeffArt "P" is labelled flat-rate; any other value is labelled individual.
    If klatte.KoeffArt = "P" Then
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "                                     (pauschal)         ")
    Else
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "                                  (individuell)      ")
    End If

    ' KlGr selects two calibration blocks (small and large graduation); otherwise only the KalTKl
    ' block is printed.
    If klatte.Latte.KlGr Then
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibriertemperatur        : " & modFB712EngTools.FormatStr(klatte.KalTKl.Temperatur, 5) & " Grad Celsius")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "mittlere Lattenkorr./m")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "(kleine Teilung)           :" & modFB712EngTools.FormatStr(klatte.KalTKl.Lattenmeter, 6) & "   Mikrometer")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibriertemperatur        : " & modFB712EngTools.FormatStr(klatte.KalTGr.Temperatur, 5) & " Grad Celsius")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "mittlere Lattenkorr./m")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "(grosse Teilung)           :" & modFB712EngTools.FormatStr(klatte.KalTGr.Lattenmeter, 6) & "   Mikrometer")
    Else
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "Kalibriertemperatur        : " & modFB712EngTools.FormatStr(klatte.KalTKl.Temperatur, 5) & " Grad Celsius")
      ProtKalibLine.AddString(New String(" "c, mProtRand) & "mittlere Lattenkorr./m     :" & modFB712EngTools.FormatStr(klatte.KalTKl.Lattenmeter, 6) & "   Mikrometer")
    End If
    ProtKalibLine.AddString("")
    ProtKalibLine.AddString("")
    ' The trailing notes look only at empty strings. The second note checks both KalTKl and KalTGr
    ' whatever KlGr is.
    If klatte.KoeffWert = "" Then ProtKalibLine.AddString(New String(" "c, mProtRand) & "Es werden keine Temperaturkorrektionen angebracht")
    If klatte.KalTKl.Lattenmeter = "" Or klatte.KalTGr.Lattenmeter = "" Then ProtKalibLine.AddString(New String(" "c, mProtRand) & "Es werden keine mittleren Lattenmeterkorrektionen angegeben")
    ProtKalibLine.AddString("")
    ProtKalibLine.AddString(New String(" "c, mProtRand) & "---------------------------------------------------------------")
    CreateProtKalibNeu = ProtKalibLine
  End Function

  ''' <summary>
  ''' Erstellt die Protokolleinträge für die Datei, Optionen und Fehlergrenzen (also den "Ablauf")
  ''' </summary>
  ''' <returns>Spaltenvektor mit Zeilen</returns>
  Public Function MakeProtAblauf() As FB712EngToolsLib.clsErrCol
    ' Builds the first section: input and output files, error limits, the chosen correction state,
    ' the client, and which protocol sections ProtModus selects.
    Dim protAllg As FB712EngToolsLib.clsErrCol

    Clear()

    ' False: this section starts without a form feed.
    protAllg = CreateProtZWIRNKopf("Dateien und Optionen", False)

    protAllg.AddString("")
    protAllg.AddString(New String(" "c, mProtRand) & "Eingabedateien:")
    protAllg.AddString(New String(" "c, mProtRand) & "  Verfahrensdatei:           " & mPrj.FilePrj)
    protAllg.AddString(New String(" "c, mProtRand) & "  ZWIRN-Rohdaten:            " & mPrj.FileZWIRN)
    ' The same option path is labelled as a database or as a table file, depending on UseSchlDB.
    If gOptPrg.UseSchlDB Then
      protAllg.AddString(New String(" "c, mProtRand) & "  Schlüssel-DB:          " & gOptPrg.FileSchltab)
    Else
      protAllg.AddString(New String(" "c, mProtRand) & "  Schlüsseltabelle:          " & gOptPrg.FileSchltab)
    End If
    protAllg.AddString(New String(" "c, mProtRand) & "  Linien-Schleifentabelle:   " & gOptPrg.FileLiSchl)
    ' Three cases. With no calibration object the line says "Keine"; with one that has no
    ' connection it names the folder; with a connection no line is written.
    If Not gKalsLatten Is Nothing Then
      If gKalsLatten.Conn Is Nothing Then
        protAllg.AddString(New String(" "c, mProtRand) & "  Ordner mit Kal-Dateien:    " & gOptPrg.PfadKals)
      End If
    Else
      protAllg.AddString(New String(" "c, mProtRand) & "  Kalibrierdaten:            Keine")
    End If
    protAllg.AddString("")
    protAllg.AddString(New String(" "c, mProtRand) & "Ergebnisdateien:")
    protAllg.AddString(New String(" "c, mProtRand) & "  Protokoll:                 " & mPrj.FileProtokoll)
    ' Not binds tighter than And, so Not inverts all bits of WorkModus first. The mask is then
    ' nonzero exactly when the TestBerechnung bit is clear, which means result files are listed
    ' only outside test mode.
    If (Not mPrj.WorkModus And clsZWIRNDoc.Work.TestBerechnung) Then

      ' The LINIV file is listed only with TestPrjKorr; SortLINIV only changes its label.
      If mPrj.WorkModus And clsZWIRNDoc.Work.TestPrjKorr Then
        If mPrj.WorkModus And clsZWIRNDoc.Work.SortLINIV Then
          protAllg.AddString(New String(" "c, mProtRand) & "  LINIV (sortiert):          " & mPrj.FileLINIV)
        Else
          protAllg.AddString(New String(" "c, mProtRand) & "  LINIV:                     " & mPrj.FileLINIV)
        End If

      End If
      If mPrj.WorkModus And clsZWIRNDoc.Work.TestPrjSP Then
        protAllg.AddString(New String(" "c, mProtRand) & "  NIMEDA:                    " & mPrj.FileNIMEDA)
      End If
    End If
    protAllg.AddString("")
    protAllg.AddString(New String(" "c, mProtRand) & "Fehlergrenzen: " & gOptPrg.FGLand)
    protAllg.AddString("")

    ' Test mode names the order used for the error limit; otherwise the limit comes from the
    ' measurement data.
    If mPrj.WorkModus And clsZWIRNDoc.Work.TestBerechnung Then
      protAllg.AddString(New String(" "c, mProtRand) & "zulässige Abweichung ZS entsprechend " & mPrj.IdxOrdFehlergrenze & ".Ordnung")
    Else
      protAllg.AddString(New String(" "c, mProtRand) & "zulässige Abweichung ZS siehe Messungsdaten")
    End If

    protAllg.AddString("")
    'Korrektionszustand für LINIV8
    protAllg.AddString(New String(" "c, mProtRand) & "gewählter Korrektionszustand für LINIV8:")
    protAllg.AddString(New String(" "c, mProtRand) & "  " & mPrj.KorrStaende(mPrj.IdxKorrStand).Kenn & " = " & mPrj.KorrStaende(mPrj.IdxKorrStand).text)
    protAllg.AddString("")
    protAllg.AddString(New String(" "c, mProtRand) & "Auftraggeber:")
    protAllg.AddString(New String(" "c, mProtRand) & "  " & mPrj.KeyAuftraggeber & " = " & gOptPrg.SchlTab.GetStelle(mPrj.KeyAuftraggeber))
    protAllg.AddString("")
    ' ProtModus 0 gives a single sentence instead of the list.
    If mPrj.ProtModus > 0 Then
      protAllg.AddString(New String(" "c, mProtRand) & "Folgende Auswerteabschnitte sind in der Protokolldatei festgehalten:")
      protAllg.AddString("")
      If mPrj.ProtModus And PROT_EINZELSTRECKE Then
        protAllg.AddString(New String(" "c, mProtRand) & "  Einzelstrecken")
      End If
      If mPrj.ProtModus And PROT_HINRUECKSTRECKE Then
        protAllg.AddString(New String(" "c, mProtRand) & "  gemittelte Strecken")
      End If
      If mPrj.ProtModus And PROT_FEHLER Then
        protAllg.AddString(New String(" "c, mProtRand) & "  Genauigkeitsbetrachtung mit rohen Messungen")
      End If
      ' In test mode the list stops after the first three sections, using the same inverted-mask
      ' test as above.
      If (Not mPrj.WorkModus And clsZWIRNDoc.Work.TestBerechnung) Then

        ' Calibration is listed only when the project has a calibration object and the bit is set.
        If Not mPrj.KalsLatten Is Nothing Then
          If mPrj.ProtModus And PROT_KALIBRIERUNG Then
            protAllg.AddString(New String(" "c, mProtRand) & "  Kalibrierdaten")
          End If
        End If
        If mPrj.ProtModus And PROT_KORR Then
          protAllg.AddString(New String(" "c, mProtRand) & "  Korrektionen")
        End If
        If mPrj.ProtModus And PROT_HP Then
          protAllg.AddString(New String(" "c, mProtRand) & "  Hilfspunkteliminierung")
        End If
        If (mPrj.WorkModus And clsZWIRNDoc.Work.TestPrjKorr) Then
          If mPrj.ProtModus And PROT_LINIV Then
            protAllg.AddString(New String(" "c, mProtRand) & "  LINIV8-Umsetzung")
          End If
        End If
        If mPrj.ProtModus And PROT_FEHLERVERB Then
          protAllg.AddString(New String(" "c, mProtRand) & "  Genauigkeitsbetrachtung mit bereinigten Messungen")
        End If
      End If
    Else
      protAllg.AddString(New String(" "c, mProtRand) & "Es wurden keine weiteren Protokollausgaben vom Anwender gewünscht")
    End If
    AddCol(protAllg)

    MakeProtAblauf = protAllg

  End Function
  Public Function MakeProtAbschnitt1() As FB712EngToolsLib.clsErrCol
    ' The Fehlerbehandlung label sits directly before AddCol, so the normal path falls through it
    ' too. After an error, the lines written so far are still added and returned.
    On Error GoTo Fehlerbehandlung

    Clear()
    Dim i As Integer
    Dim Ze As Integer, Hi As Integer
    Dim Di As Integer
    Dim De As Integer, SZ As Integer
    Dim Az As Integer, Li As Integer
    Dim GX As Integer
    Dim bstr As String, Rst As String, dh As String
    Dim sp1 As String = New String(" "c, mProtRand) & "Vorstehende Strecke ist als Abbruch gekennzeichnet"
    Dim Zl As Integer
    Dim mystrecke As NivDatenLib.clsZWIRNStrecke
    Dim protEinzel As FB712EngToolsLib.clsErrCol

    ' Columns: from at margin+1, to at 24, temperature at 33, latte at 39, distance or instrument
    ' at 50, setups or observer at 56, line or work number at 62, accuracy at 70.
    Ze = mProtRand + 1
    Hi = 24
    Di = 33
    De = 39
    SZ = 50
    Az = 56
    Li = 62
    GX = 70
    Zl = ZL_HOCH

    protEinzel = CreateProtZWIRNKopf("Einzelstrecken", True)

    'Kopfzeile
    protEinzel.AddString(New String(" "c, mProtRand) & "von            nach            dhg        S      AnzA  Linie  ZS Msg")
    protEinzel.AddString(New String(" "c, mProtRand) & "Datum          Uhrzeit  Temp  Latten     Instr.  Beob. ArbNr  (Ordn.)")
    protEinzel.AddString(New String(" "c, mProtRand) & "-----------------------------------------------------------------------")

    Dim Xy As Integer = 8   'Zeilenzähler
    Dim Viz As Integer 'Zeilen je Strecke
    ' Each strecke takes two lines plus a blank, and a third line when it is marked as aborted.
    For i = 0 To mPrj.AllStrecken.Count - 1

      mystrecke = mPrj.AllStrecken(i)
      Viz = 3

      bstr = New String(" "c, Zl)
      Mid(bstr, Ze) = Mid(mystrecke.AP, 1, 10) & "/" & Mid(mystrecke.AP, 11, 1)
      Mid(bstr, Hi) = Mid(mystrecke.EP, 1, 10) & "/" & Mid(mystrecke.EP, 11, 1)

      ' Format3 stars the dh cell when it overflows the 10-character pattern; the cell starts at
      ' De-2, so it covers 37 to 46.
      dh = Format3(mystrecke.Dh, "###0.00000")
      Mid(bstr, (De - 2)) = dh
      Mid(bstr, SZ) = Format3(mystrecke.Weg, "###0")
      Mid(bstr, Az) = Format3(mystrecke.Anz_Aufst, "###0")
      Mid(bstr, Li) = mystrecke.LinieS
      Mid(bstr, GX) = Format(mystrecke.Genau, "###0")


      Rst = New String(" "c, Zl)
      Mid(Rst, Ze) = Mid(mystrecke.Datum, 1, 2) & "." & Mid(mystrecke.Datum, 3, 2) & "." & Mid(mystrecke.Datum, 5, 4)
      Mid(Rst, Hi) = Mid(mystrecke.ZeitB, 1, 2) & ":" & Mid(mystrecke.ZeitB, 3, 2)
      ' A temperature code of 50 leaves the temperature cell blank.
      If mystrecke.Lu_Temp <> 50 Then
        Mid(Rst, Di) = Format2(NivDatenLib.clsNivSchlTab.GetRealTemp(mystrecke.Lu_Temp), "##0") & "C"
      End If
      Mid(Rst, De) = Format2(mystrecke.Latten, "###0")
      Mid(Rst, SZ) = Format2(mystrecke.Instr, "###0")
      Mid(Rst, Az) = Format2(mystrecke.Beob, "###0")
      ' Work number shown as its first two characters, "_" and characters 3-8.
      Mid(Rst, Li) = Mid(mystrecke.Arb_Nr, 1, 2) & "_" & Mid(mystrecke.Arb_Nr, 3, 6)
      ' HRAbbr 9 adds the abort note line and raises the per-strecke line count to 4.
      If mystrecke.HRAbbr = 9 Then Viz = 4 'Abbruch

      If Xy > mAnzProtZeilen - Viz Then Xy = 8

      protEinzel.AddString(bstr)
      protEinzel.AddString(Rst)
      If mystrecke.HRAbbr = 9 Then protEinzel.AddString(sp1)

      protEinzel.AddString("")
      Xy = Xy + Viz
    Next i

Fehlerbehandlung:
    AddCol(protEinzel)

    MakeProtAbschnitt1 = protEinzel

  End Function

  ''' <summary>
  ''' Lists the averaged Hin/Rueck strecken in two lines each and flags inconsistencies. It ends
  ''' with a legend for the flags that occurred and a count of strecken unusable for the evaluation.
  ''' </summary>
  Public Function MakeProtAbschnitt2() As clsErrCol
    Clear()
    Dim i As Integer
    Dim st, rst As String
    Dim Hz, Hi, Ri, Aa, Ab, Cd, Ls, Ge, Ze, Le, Hg, Lg As Integer
    Dim mZ, Zz As Integer
    Dim ga, gb, gc As Boolean
    Dim gaAlle, gbAlle, gcAlle As Boolean
    Dim Fresult As Boolean
    Dim s As String
    Dim unUseStrecke As Integer = 0
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim protMittel As FB712EngToolsLib.clsErrCol

    ' ga, gb and gc are reset for each strecke; the gaAlle, gbAlle and gcAlle variants remember
    ' whether any strecke raised them, for the legend.
    ga = False          'Widersprüchliche Angaben
    gb = False          'Überschreitung des zulässigen Widerspruchs
    gc = False          'zulässiger Widerspruch unbekannt
    unUseStrecke = 0
    Zz = ZL_HOCH
    ' Columns: margin+1 for points and dh, 20 WS, 24 to or S, 31 "#", 36 ZSU and ZSO, 42
    ' measurement types, 47, 65 and 74 the "*" marks, 51 line numbers, 69 accuracy codes.
    Hz = mProtRand + 1
    Hi = 24
    Ri = 20
    Aa = 24
    Ab = 31
    Cd = 36
    Ls = 42
    Ge = 47
    Ze = 51
    Le = 65
    Hg = 69
    Lg = 74

    protMittel = CreateProtZWIRNKopf("gemittelte Strecken", True)

    protMittel.AddString(New String(" "c, mProtRand) & "von       ! WS! nach      ! ZSU! AMe   !  Linie/Schleife ! ZS Msg (Ordn)")
    protMittel.AddString(New String(" "c, mProtRand) & "dhg       !(g)!  S        ! ZSO!(H)(R) !  (H)   (R)      ! (H) (R) ")
    protMittel.AddString(New String(" "c, mProtRand) & "------------------------------------------------------------------------")
    mZ = 10

    For i = 0 To mPrj.HRStrecken.Count - 1
      mystrecke = mPrj.HRStrecken(i)
      gb = False
      gc = False
      ga = False
      Fresult = False
      st = New String(" "c, Zz)
      Mid(st, Hz) = Mid(mystrecke.AP, 1, 10) & "/" & Mid(mystrecke.AP, 11, 1)
      Mid(st, Hi) = Mid(mystrecke.EP, 1, 10) & "/" & Mid(mystrecke.EP, 11, 1)
      rst = New String(" "c, Zz)
      s = Format3(mystrecke.Dh, "###0.00000")
      Mid(rst, Hz) = s
      'dd anzeigen für RM
      If mystrecke.hr = 2 Then
        ' The WS cell is three characters wide (20 to 22), so |DiffDh| of 100 or more prints
        ' "***".
        If Math.Abs(mystrecke.DiffDh) >= 100 Then
          Mid(rst, Ri) = "***"
        Else
          Mid(rst, Ri) = Format2(mystrecke.DiffDh, "##0")
        End If
      End If
      Mid(rst, Aa) = Format3(mystrecke.Weg, "#####0")
      If mystrecke.hr = 2 Then
        ' With known limits, ZSU goes on the first line and ZSO on the second at Cd, and a WS
        ' outside them adds "#" at Ab. With ErlDiffNo set only gc is raised, which yields the
        ' "unbekannt" legend line and no mark.
        If (mystrecke.ErlDiffNo = False) Then
          If mystrecke.DiffDh < mystrecke.ErlDiffdHU Or mystrecke.DiffDh > mystrecke.ErlDiffdHO Then
            gb = True
            Mid(rst, Ab) = "#"
          End If
          Mid(st, Cd) = Format3(mystrecke.ErlDiffdHU, "###0")
          Mid(rst, Cd) = Format3(mystrecke.ErlDiffdHO, "###0")
        Else 'ZS
          gc = True
        End If
      End If
      ' Hin type at Ls, Rueck type at Ls+2. Differing measurement type, line string or accuracy
      ' code each add "*" at its own column and make the strecke unusable.
      Mid(rst, Ls) = CStr(mystrecke.Hin.Art_Msg)
      If mystrecke.hr = 2 Then
        Mid(rst, (Ls + 2)) = CStr(mystrecke.Rueck.Art_Msg)
        If mystrecke.Hin.Art_Msg <> mystrecke.Rueck.Art_Msg Then
          ga = True
          Mid(rst, (Ge)) = "*"
          Fresult = True
        End If

        If (mystrecke.Hin.LinieS <> mystrecke.Rueck.LinieS) Then
          ga = True
          Mid(rst, (Le)) = "*"
          Fresult = True
        End If

        If (mystrecke.Hin.Genau <> mystrecke.Rueck.Genau) Then
          ga = True
          Mid(rst, (Lg)) = "*"
          Fresult = True
        End If
      End If
      Mid(rst, (Ze)) = mystrecke.Hin.LinieS
      If mystrecke.hr = 2 Then
        Mid(rst, (Ze + 7)) = mystrecke.Rueck.LinieS

      End If

      If mZ > mAnzProtZeilen - 3 Then mZ = 10
      'Linie angeben

      Mid(rst, (Hg)) = CStr(mystrecke.Hin.Genau)
      If mystrecke.hr = 2 Then
        Mid(rst, (Hg + 3)) = CStr(mystrecke.Rueck.Genau)
      End If

      protMittel.AddString("")
      protMittel.AddString(st)
      protMittel.AddString(rst)
      mZ = mZ + 3
      ' A non-Trigo strecke without a return measurement gets the missing-return line and also
      ' counts as unusable.
      If mystrecke.Hin.Genau <> cNivEnum.eStNivVerfahren.Trigo And mystrecke.hr <> 2 Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Rückmessung fehlt ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        Fresult = True
      End If

      'fehler schreiben
      If ga Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Widersprüchliche Angaben zu Hin- und Rückmessung ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        gaAlle = True
      End If

      If gb Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Überschreitung des zulässigen Widerspruches ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        gbAlle = True
      End If

      If gc Then
        gcAlle = True
      End If

      ' Only inconsistencies and a missing return count. A strecke that merely exceeds its limit
      ' ("#") is not counted, while one with differing line strings is.
      If Fresult = True Then unUseStrecke = unUseStrecke + 1

    Next i

    ' Blank lines frame the legend only when at least one flag was raised.
    If gaAlle Or gbAlle Or gcAlle Then protMittel.AddString("")

    If gaAlle Then protMittel.AddString(New String(" "c, mProtRand) & " * = Widersprüchliche Angaben zu Hin- und Rückmessung")
    If gbAlle Then protMittel.AddString(New String(" "c, mProtRand) & " # = Überschreitung des zulässigen Widerspruches")
    If gcAlle Then protMittel.AddString(New String(" "c, mProtRand) & "     Zulässige Widersprüche unbekannt")
    If gaAlle Or gbAlle Or gcAlle Then protMittel.AddString("")

    If unUseStrecke > 0 Then
      protMittel.AddString("")

      st = New String(" "c, Zz)
      ' Singular and plural wording: one unusable strecke prints the first form; three print "** 3
      ' Strecken können …".
      If unUseStrecke = 1 Then
        Mid(st, Hz) = "*** 1 Strecke kann für die Auswertung nicht berücksichtigt werden ***"
      Else
        Mid(st, Hz) = "** " & CStr(unUseStrecke) & " Strecken können für die Auswertung nicht berücksichtigt werden **"
      End If
      protMittel.AddString(st)
      protMittel.AddString("")

    End If

    Me.AddCol(protMittel)

    MakeProtAbschnitt2 = protMittel

  End Function

  ''' <summary>
  ''' Produces the same rows, flags, legend and count as MakeProtAbschnitt2, plus the ErrHaelfte
  ''' class digit, so any layout change has to be made in both methods.
  ''' </summary>
  Public Function MakeProtAbschnitt2Plus() As FB712EngToolsLib.clsErrCol
    Clear()
    Dim i As Integer
    Dim st, rst As String
    Dim Hz, Hi, Ri, Aa, Ab, Cd, Ls, Ge, Ze, Le, Hg, Lg As Integer
    Dim mZ, Zz As Integer
    Dim ga, gb, gc As Boolean
    Dim gaAlle, gbAlle, gcAlle As Boolean
    Dim Fresult As Boolean
    Dim s As String
    Dim unUseStrecke As Integer = 0
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim protMittel As FB712EngToolsLib.clsErrCol

    ga = False          'Widersprüchliche Angaben
    gb = False          'Überschreitung des zulässigen Widerspruchs
    gc = False          'zulässiger Widerspruch unbekannt
    unUseStrecke = 0
    Zz = ZL_HOCH
    Hz = mProtRand + 1
    Hi = 24
    Ri = 20
    Aa = 24
    Ab = 31
    Cd = 36
    Ls = 42
    Ge = 47
    Ze = 51
    Le = 65
    Hg = 69
    Lg = 74

    protMittel = CreateProtZWIRNKopf("gemittelte Strecken", True)

    protMittel.AddString(New String(" "c, mProtRand) & "von       ! WS! nach      ! ZSU! AMe   !  Linie/Schleife ! ZS Msg (Ordn)")
    protMittel.AddString(New String(" "c, mProtRand) & "dhg       !(g)!  S        ! ZSO!(H)(R) !  (H)   (R)      ! (H) (R) ")
    protMittel.AddString(New String(" "c, mProtRand) & "------------------------------------------------------------------------")
    mZ = 10

    For i = 0 To mPrj.HRStrecken.Count - 1
      mystrecke = mPrj.HRStrecken(i)
      gb = False
      gc = False
      ga = False
      Fresult = False
      st = New String(" "c, Zz)
      Mid(st, Hz) = Mid(mystrecke.AP, 1, 10) & "/" & Mid(mystrecke.AP, 11, 1)
      Mid(st, Hi) = Mid(mystrecke.EP, 1, 10) & "/" & Mid(mystrecke.EP, 11, 1)
      rst = New String(" "c, Zz)
      s = Format3(mystrecke.Dh, "###0.00000")
      Mid(rst, Hz) = s
      'dd anzeigen für RM
      If mystrecke.hr = 2 Then
        If Math.Abs(mystrecke.DiffDh) >= 100 Then
          Mid(rst, Ri) = "***"
        Else
          Mid(rst, Ri) = Format2(mystrecke.DiffDh, "##0")
        End If
      End If
      Mid(rst, Aa) = Format3(mystrecke.Weg, "#####0")
      If mystrecke.hr = 2 Then
        If (mystrecke.ErlDiffNo = False) Then
          If mystrecke.DiffDh < mystrecke.ErlDiffdHU Or mystrecke.DiffDh > mystrecke.ErlDiffdHO Then
            gb = True
            Mid(rst, Ab) = "#"
          End If
          Mid(st, Cd) = Format3(mystrecke.ErlDiffdHU, "###0")
          Mid(rst, Cd) = Format3(mystrecke.ErlDiffdHO, "###0")
        Else 'ZS
          gc = True
        End If
      End If
      Mid(rst, Ls) = CStr(mystrecke.Hin.Art_Msg)
      If mystrecke.hr = 2 Then
        Mid(rst, (Ls + 2)) = CStr(mystrecke.Rueck.Art_Msg)
        If mystrecke.Hin.Art_Msg <> mystrecke.Rueck.Art_Msg Then
          ga = True
          Mid(rst, (Ge)) = "*"
          Fresult = True
        End If
        If (mystrecke.Hin.LinieS <> mystrecke.Rueck.LinieS) Then
          ga = True
          Mid(rst, (Le)) = "*"
          Fresult = True
        End If
        If (mystrecke.Hin.Genau <> mystrecke.Rueck.Genau) Then
          ga = True
          Mid(rst, (Lg)) = "*"
          Fresult = True
        End If
      End If

      ' In this class ErrHaelfte is set only by MakeProtGenau, so the column shows the class from
      ' its last pass over these objects. Class 1 goes to Lg + 1, class 2 to Lg + 3 and any other
      ' value to Lg + 5, behind the "*" at Lg; Lg + 5 = 79 still fits in the 80 columns.
      If mystrecke.ErrHaelfte = 1 Then
        Mid(rst, (Lg + 1)) = CStr(mystrecke.ErrHaelfte)
      ElseIf mystrecke.ErrHaelfte = 2 Then
        Mid(rst, (Lg + 3)) = CStr(mystrecke.ErrHaelfte)
      Else
        Mid(rst, (Lg + 5)) = CStr(mystrecke.ErrHaelfte)
      End If

      Mid(rst, (Ze)) = mystrecke.Hin.LinieS
      If mystrecke.hr = 2 Then
        Mid(rst, (Ze + 7)) = mystrecke.Rueck.LinieS
      End If

      If mZ > mAnzProtZeilen - 3 Then mZ = 10
      'Linie angeben

      Mid(rst, (Hg)) = CStr(mystrecke.Hin.Genau)
      If mystrecke.hr = 2 Then
        Mid(rst, (Hg + 3)) = CStr(mystrecke.Rueck.Genau)
      End If

      protMittel.AddString("")
      protMittel.AddString(st)
      protMittel.AddString(rst)
      mZ = mZ + 3
      If mystrecke.Hin.Genau <> cNivEnum.eStNivVerfahren.Trigo And mystrecke.hr <> 2 Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Rückmessung fehlt ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        Fresult = True
      End If

      'fehler schreiben
      If ga Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Widersprüchliche Angaben zu Hin- und Rückmessung ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        gaAlle = True
      End If

      If gb Then
        st = New String(" "c, Zz)
        Mid(st, Hz) = "*** Überschreitung des zulässigen Widerspruches ***"
        protMittel.AddString(st)
        mZ = mZ + 1
        gbAlle = True
      End If

      If gc Then
        gcAlle = True
      End If

      If Fresult = True Then unUseStrecke = unUseStrecke + 1

    Next i

    If gaAlle Or gbAlle Or gcAlle Then protMittel.AddString("")

    If gaAlle Then protMittel.AddString(New String(" "c, mProtRand) & " * = Widersprüchliche Angaben zu Hin- und Rückmessung")
    If gbAlle Then protMittel.AddString(New String(" "c, mProtRand) & " # = Überschreitung des zulässigen Widerspruches")
    If gcAlle Then protMittel.AddString(New String(" "c, mProtRand) & "     Zulässige Widersprüche unbekannt")
    If gaAlle Or gbAlle Or gcAlle Then protMittel.AddString("")

    If unUseStrecke > 0 Then
      protMittel.AddString("")
      st = New String(" "c, Zz)
      If unUseStrecke = 1 Then
        Mid(st, Hz) = "*** 1 Strecke kann für die Auswertung nicht berücksichtigt werden ***"
      Else
        Mid(st, Hz) = "** " & CStr(unUseStrecke) & " Strecken können für die Auswertung nicht berücksichtigt werden **"
      End If
      protMittel.AddString(st)
      protMittel.AddString("")
    End If

    Me.AddCol(protMittel)

    MakeProtAbschnitt2Plus = protMittel

  End Function


  Public Function MakeProtAbschnitt3() As FB712EngToolsLib.clsErrCol
    ' Accuracy check on the uncorrected list mPrj.HRStrecken, labelled "ohne Korrektionen" because
    ' index 1 is passed.
    Return MakeProtGenau(1, False)
  End Function

  ''' <summary>
  ''' Computes the kilometre standard deviation Ss from the two-way strecken and classifies each
  ''' strecke's WS against its permitted range into inner half, outer half or outside. Class counts
  ''' become percentages and the class is stored in ErrHaelfte.
  ''' </summary>
  Private Function MakeProtGenau(ByVal IdxKorrStand As Integer, ByVal bereinigt As Boolean) As clsErrCol
    Dim i As Integer
    Dim ss As Double, dd As Double, ff, ff2, ss1, nn, n4 As Double
    Dim n1, n2, n3 As Long
    Dim ss0 As Boolean
    Dim mystrecke As NivDatenLib.clsZWIRNHRStrecke
    Dim protErr As FB712EngToolsLib.clsErrCol = Nothing
    Dim protGen As FB712EngToolsLib.clsErrCol
    Dim sx As String
    Dim NAnz As Integer = 0
    Dim nsum As Double = 0

    Clear()
    Dim lv As NivDatenLib.clsZWIRNHRStrecken
    ' bereinigt selects both the list (LV or HRStrecken) and the page title.
    If bereinigt Then
      lv = mPrj.LV
      protGen = CreateProtZWIRNKopf("Genauigkeitsbetrachtung (bereinigt)", True)
    Else
      lv = mPrj.HRStrecken
      protGen = CreateProtZWIRNKopf("Genauigkeitsbetrachtung (unbereinigt)", True)
    End If

    ' Only strecken with hr = 2 count; one-way strecken add nothing to the sums, counts or
    ' classes.
    For i = 0 To lv.Count - 1
      mystrecke = lv(i)
      If mystrecke.hr = 2 Then
        ' Distance in metres divided by 1000; the same value is summed into the "Dkm" total.
        dd = mystrecke.Weg / 1000
        ss = mystrecke.DiffDh
        ' A returned collection signals failure; its text is printed and ss0 set. On success the
        ' code reads ff and ss1 as the lower and upper limit.
        protErr = mPrj.ZulWiderspruchStrecke3(mPrj.FGKennLand, mystrecke.Hin.Genau, dd, ff, ss1)
        If protErr IsNot Nothing Then
          protGen.AddString(protErr.GetStringAll)
          ss0 = True
        End If

        ' ss0 is never reset, so after the first failure no later strecke is classified and the
        ' percentage block prints "entfällt".
        If ss0 = False Then
          ' The limits are multiplied by 10 before comparison with DiffDh, and nn is a quarter of
          ' the range. Example: limits -3 and 3 become -30 and 30, so nn = 15. WS 10 gives class
          ' 1, 20 gives class 2 and 35 gives class 3.
          ff = ff * 10
          ss1 = ss1 * 10
          nn = (ss1 - ff) / 4

          If (ss < ff Or ss > ss1) Then
            n3 = n3 + 1
            mystrecke.ErrHaelfte = 3
          ElseIf ss >= ff + nn And ss <= ss1 - nn Then
            n1 = n1 + 1
            mystrecke.ErrHaelfte = 1
          Else
            n2 = n2 + 1
            mystrecke.ErrHaelfte = 2
          End If

        End If

        nsum = nsum + dd

        ' Squared WS in tenths is weighted by 1/dd, but below 0.2 by (10 - 25·dd), which meets
        ' 1/0.2 = 5 at dd = 0.2 and is capped at 10 for very short strecken. Example: dd 0.1 and
        ' WS 20 add 2² · 7.5 = 30.
        If dd < 0.2 Then
          'Strecken unter 0,2 Dkm
          n4 = n4 + (ss / 10 * (ss / 10) * (-25 * dd + 10))
        Else
          n4 = n4 + (ss / 10 * (ss / 10) / dd)
        End If
        NAnz = NAnz + 1
      End If
    Next i
    If NAnz > 0 Then
      ' Ss = sqrt(n4 / (4·NAnz)). One strecke with dd 1.0 and WS 20 gives n4 = 4 and Ss = 1.00
      ' mm/km.
      ss1 = Math.Sqrt(n4 / (NAnz * 4))
    Else
      protGen.AddString(New String(" "c, mProtRand) & "Berechnung der Standardabweichung Ss nicht möglich")
    End If

    protGen.AddString("")
    protGen.AddString(New String(" "c, mProtRand) & "Berechnungsgrundlage ")
    ' Index 1 is reported as uncorrected, any other as corrected.
    If IdxKorrStand = 1 Then
      sx = "ohne"
    Else
      sx = "mit"
    End If
    protGen.AddString(New String(" "c, mProtRand) & "a) gemessene Höhenunterschiede " & sx & " Korrektionen")
    protGen.AddString(New String(" "c, mProtRand) & "b) zulässiger Streckenwiderspruch ZS")
    If (mPrj.WorkModus And clsZWIRNDoc.Work.TestBerechnung) Then
      protGen.AddString(New String(" "c, mProtRand) & "   (Fehlergrenze): " & mPrj.IdxOrdFehlergrenze & ".Ordnung")
    Else
      protGen.AddString(New String(" "c, mProtRand) & "   (Fehlergrenze): s. Messungsdaten")

    End If
    protGen.AddString("")
    protGen.AddString(New String(" "c, mProtRand) & "Ergebnis")

    protGen.AddString(New String(" "c, mProtRand) & "a) Standardabweichung Ss (m1): " & modFB712EngTools.Format2(ss1, "#0.00") & " mm/km")
    protGen.AddString(New String(" "c, mProtRand) & "   (mittlerer Kilometerfehler)")
    protGen.AddString("")
    protGen.AddString(New String(" "c, mProtRand) & "b) prozentuale Verteilung der Streckenwidersprüche WS")
    protGen.AddString(New String(" "c, mProtRand) & "   innerhalb der angegebenen ZS")
    protGen.AddString("")

    ' ff, ff2 and nn are reused here for the three percentages, which sum to 100 when every
    ' counted strecke was classified.
    If Not ss0 Then
      If NAnz > 0 Then
        ff = 100 * n1 / NAnz
        ff2 = 100 * n2 / NAnz
        nn = 100 * n3 / NAnz
      End If
      protGen.AddString(New String(" "c, mProtRand) & modFB712EngTools.Format2(ff, "##0.0") & " % der ges. Strecken liegen in der 1.Haelfte von ZS")
      protGen.AddString(New String(" "c, mProtRand) & modFB712EngTools.Format2(ff2, "##0.0") & " % der ges. Strecken liegen in der 2.Haelfte von ZS")
      protGen.AddString("")
      protGen.AddString("")
      protGen.AddString(New String(" "c, mProtRand) & modFB712EngTools.Format2(nn, "##0.0") & " % der ges. Strecken liegen ausserhalb von ZS")
    Else
      protGen.AddString(New String(" "c, mProtRand) & "   entfällt, da ZS unbekannt")
    End If

    protGen.AddString("")
    ' NAnz and nsum cover all two-way strecken, including those counted before a limit failure.
    protGen.AddString(New String(" "c, mProtRand) & "Diese Berechnung bezieht sich auf " & CStr(NAnz) & " Strecken")
    protGen.AddString(New String(" "c, mProtRand) & "mit einer Gesamtleistung von " & modFB712EngTools.Format2(nsum, "##0.00") & " Dkm.")
    AddCol(protGen)

    Return protGen
  End Function

  ''' <summary>
  ''' Abkürzungen 
  ''' </summary>
  ''' <returns>Spaltenvektor mit Protokollzeilen</returns>
  Public Function MakeProtAbkuerzungen() As FB712EngToolsLib.clsErrCol
    ' Fixed legend of the column abbreviations and correction-state letters used by the other
    ' sections; it reads no project data apart from the margin.
    Dim protAbk As FB712EngToolsLib.clsErrCol

    Clear()

    protAbk = CreateProtZWIRNKopf("Verwendete Abkürzungen", True)
    protAbk.AddString("")
    protAbk.AddString(New String(" "c, mProtRand) & "AMe      = Art der Messung")
    protAbk.AddString(New String(" "c, mProtRand) & "AnzA     = Anzahl der Aufstellungen")
    protAbk.AddString(New String(" "c, mProtRand) & "ArbNr    = Arbeitsnummer (später Verfahrensnummer)")
    protAbk.AddString(New String(" "c, mProtRand) & "Beob     = Beobachterschlüssel")
    protAbk.AddString(New String(" "c, mProtRand) & "dhg      = Gemessener Höhenunterschied (roh) in m")
    protAbk.AddString(New String(" "c, mProtRand) & "dhk      = Korrigierter Höhenunterschied (Maßstab, Luft-Temperatur) in m")
    protAbk.AddString(New String(" "c, mProtRand) & "dLM Korr = durchschnittliche Lattenmeterkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "Dkm      = Doppelkilometer")
    protAbk.AddString(New String(" "c, mProtRand) & "(H)      = Hinmessung")
    protAbk.AddString(New String(" "c, mProtRand) & "Instr    = Instrumentenschlüssel")
    protAbk.AddString(New String(" "c, mProtRand) & "K        = Korrektionszustand(LINIV8 - Höhenunterschied)")
    protAbk.AddString(New String(" "c, mProtRand) & "K*       = Es konnten nicht alle Korrektionen berechnet werden")
    protAbk.AddString(New String(" "c, mProtRand) & "Latten   = Lattenpaarschlüssel")
    protAbk.AddString(New String(" "c, mProtRand) & "Linie    = Linie-oder Schleifennummer im Landesnetz")
    protAbk.AddString(New String(" "c, mProtRand) & "mLM Korr = mittlere Lattenmeterkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "(R)      = Rückmessung")
    protAbk.AddString(New String(" "c, mProtRand) & "S        = Länge der Niv-Strecke in m")
    protAbk.AddString(New String(" "c, mProtRand) & "S(H)     = Länge der Niv-Strecke (Hinmessung) in m")
    protAbk.AddString(New String(" "c, mProtRand) & "S(R)     = Länge der Niv-Strecke (Rückmessung) in m")
    protAbk.AddString(New String(" "c, mProtRand) & "Temp     = Lufttemperatur in Grad Celsius")
    protAbk.AddString(New String(" "c, mProtRand) & "Temp Korr= Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "TStr Korr= Teilstrichkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "WS       = Summe der korrigierten Höhenunterschiede der Hin-und")
    protAbk.AddString(New String(" "c, mProtRand) & "           Rückmessung in 1/10 mm (Streckenwiderspruch)")
    protAbk.AddString(New String(" "c, mProtRand) & "WS*        WS größer ZS")
    protAbk.AddString(New String(" "c, mProtRand) & "WS(g)    = Summe der Höhenunterschiede der Hin-und Rückmessung")
    protAbk.AddString(New String(" "c, mProtRand) & "           in 1/10 mm (Streckenwiderspruch) aus gemessenen Daten""")
    protAbk.AddString(New String(" "c, mProtRand) & "ZSU,ZSO  = Untergrenze und Obergrenze des")
    protAbk.AddString(New String(" "c, mProtRand) & "           größten zulässigen Betrages der Summe der Höhenunterschiede aus")
    protAbk.AddString(New String(" "c, mProtRand) & "           Hin-und Rückmessung (Genauigkeitsvorgabeabhängig) in 1/10 mm)")
    protAbk.AddString(New String(" "c, mProtRand) & "           (endgültig anwendbar, wenn Höhenunterschiede korrigiert sind)")
    protAbk.AddString(New String(" "c, mProtRand) & "ZS Msg   = Zulässiger Streckenwiderspruch (bei der Messung erfaßt)")
    protAbk.AddString(New String(" "c, mProtRand) & "n.b.     = Wert zum Schlüssel unbekannt")
    protAbk.AddString("")
    protAbk.AddString(New String(" "c, mProtRand) & "Korrekturzustände für LINIV8:")
    protAbk.AddString("")
    protAbk.AddString(New String(" "c, mProtRand) & "R        = ohne Korrektion (Rohdaten)")
    protAbk.AddString(New String(" "c, mProtRand) & "G        = Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit pauschalem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "H        = Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit individuellem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "D        = durchschnittliche Lattenmeterkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "E        = durchschnittliche Lattenmeter- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit pauschalem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "F        = durchschnittliche Lattenmeter- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit individuellem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "M        = mittlere Lattenmeterkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "N        = mittlere Lattenmeterkorrektion- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit pauschalem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "O        = mittlere Lattenmeter- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit individuellem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "S        = Teilstrichkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "T        = Teilstrich- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit pauschalem therm. Ausdehnungskoeffizienten")
    protAbk.AddString(New String(" "c, mProtRand) & "U        = Teilstrich- und Temperaturkorrektion")
    protAbk.AddString(New String(" "c, mProtRand) & "           mit individuellem therm. Ausdehnungskoeffizienten")

    AddCol(protAbk)

    MakeProtAbkuerzungen = protAbk
  End Function

  ''' <summary>
  ''' Protokoll zu den Headerdaten erstellen (die Informationen, die immer nur 1x vorhanden sind)
  ''' </summary>
  ''' <remarks>Mit diesem Protokoll wird das Auslesen aller relevanten Headerdaten dokumentiert</remarks>
  Public Function MakeProtHD(ByVal rStrecken As clsZWIRNStrecken, ByVal rSchlTab As clsNivSchlTab, ByVal FlgLinie As Boolean) As FB712EngToolsLib.clsErrCol

    Dim protHead As FB712EngToolsLib.clsErrCol
    Clear()
    protHead = CreateProtZWIRNKopf("Zusammenfassung der Headerdaten", True)
    protHead.AddString("")
    ' The header lines come from MakeProtHeaderdaten and are added with the margin passed as a
    ' string.
    Dim vec As ArrayList = modZWIRNDaten.MakeProtHeaderdaten(rStrecken, rSchlTab, FlgLinie)
    protHead.AddRangeWithRand(vec, CStr(ProtRand))
    AddCol(protHead)
    Return protHead
  End Function

  ''' <summary>
  ''' Writes the single strecken an auxiliary-point strecke was merged from, each in the direction
  ''' of travel, followed by the merged strecke. Returns True when any segment's Hin accuracy code
  ''' differs from the first segment's.
  ''' </summary>
  Public Function AddProtHPStrecke(ByVal rPrj As ClsZWIRNDoc, ByVal rHPStrecke As NivDatenLib.clsZWIRNHPStrecke, ByVal rHRStrecke As NivDatenLib.clsZWIRNHRStrecke, ByVal rProt As FB712EngToolsLib.clsErrCol) As Boolean

    Dim s, fpkt, npkt, swpkt As String
    Dim hr As Integer
    Dim bz As Boolean = False           'Flag für abweichende Genauigkeit
    Dim Zz As Integer

    Zz = mProtRand + 1

    rProt.AddString("")
    rProt.AddString(New String(" "c, mProtRand) & "Verwendete Einzelstrecken")
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------------------------------------------------")
    rProt.AddString(New String(" "c, mProtRand) & "      von            nach         dhg     S     dhg      S   WS(g) ZSU  ZSO")
    rProt.AddString(New String(" "c, mProtRand) & "                                  Hin          Rueck           ")
    rProt.AddString(New String(" "c, mProtRand) & "---------------------------------------------------------------------------")

    Dim InitStrecke As Integer = rHPStrecke.StrIdx.Count
    ' npkt tracks the chain end already reached. It starts at the first segment's AP, or at its EP
    ' when that EP equals the merged AP. Example: merged AP "B" and first segment "A"–"B" set npkt
    ' to "B".
    npkt = rPrj.HRStrecken(rHPStrecke.StrIdx(0)).AP
    If rPrj.HRStrecken(rHPStrecke.StrIdx(0)).EP = rHPStrecke.AP Then npkt = rPrj.HRStrecken(rHPStrecke.StrIdx(0)).EP
    hr = rHRStrecke.hr
    Dim hrg As Integer = rPrj.HRStrecken(rHPStrecke.StrIdx(0)).Hin.hd.Genau
    Dim s1 As Double, s2 As Double
    Dim richtungHin As Integer
    ' A segment whose EP equals npkt is walked backwards: the ends are swapped and richtungHin
    ' becomes -1, and npkt moves to the far end. In the example, "A"–"B" prints as "B - A" and
    ' npkt becomes "A".
    For i As Integer = 0 To InitStrecke - 1
      richtungHin = 1
      s = New String(" "c, ZL_QUER)
      ' The dash sits at fixed column 22, which lies between the points (Zz + 13) only at the
      ' default margin.
      Mid(s, 22) = "-"
      fpkt = rPrj.HRStrecken(rHPStrecke.StrIdx(i)).AP 'vp
      swpkt = rPrj.HRStrecken(rHPStrecke.StrIdx(i)).EP  'np
      If npkt = swpkt Then
        swpkt = fpkt
        fpkt = npkt
        richtungHin = -1
      End If
      npkt = swpkt
      Mid(s, Zz) = Left(fpkt, 10) & "/" & Right(fpkt, 1)
      Mid(s, Zz + 15) = Left(swpkt, 10) & "/" & Right(swpkt, 1)
      ' Forward: Hin values in the Hin columns. Rueck values, WS and limits are added only when
      ' both the segment and the merged strecke are two-way.
      If richtungHin = 1 Then
        Mid(s, Zz + 28) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.dH, "###0.00000")
        Mid(s, Zz + 39) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.Weg, "###0")
        If rPrj.HRStrecken(rHPStrecke.StrIdx(i)).hr = 2 And hr = 2 Then
          Mid(s, Zz + 43) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Rueck.dH, "###0.00000")
          Mid(s, Zz + 54) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Rueck.Weg, "###0")
          Mid(s, Zz + 60) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).DiffdH, "##0")

          ' Limits are printed only when the call returns Nothing; they are scaled by 10 as in
          ' MakeProtGenau.
          If rPrj.ZulWiderspruchStrecke3(rPrj.FGKennLand, rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.hd.Genau, rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Weg / 1000, s1, s2) Is Nothing Then
            Mid(s, Zz + 67) = Format3(s1 * 10, "##0") ' vzsu
            Mid(s, Zz + 72) = Format3(s2 * 10, "##0") ' vzso
          End If
        End If
      ElseIf rPrj.HRStrecken(rHPStrecke.StrIdx(i)).hr = 2 Then
        ' Backwards on a two-way segment: Rueck values fill the Hin columns and Hin values the
        ' Rueck columns.
        Mid(s, Zz + 28) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Rueck.dH, "###0.00000")
        Mid(s, Zz + 39) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Rueck.Weg, "###0")
        If hr = 2 Then
          Mid(s, Zz + 43) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.dH, "###0.00000")
          Mid(s, Zz + 54) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.Weg, "###0")
          Mid(s, Zz + 60) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).DiffdH, "##0")

          If rPrj.ZulWiderspruchStrecke3(rPrj.FGKennLand, rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.hd.Genau, rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Weg / 1000, s1, s2) Is Nothing Then
            Mid(s, Zz + 67) = Format3(s1 * 10, "##0") ' vzsu
            Mid(s, Zz + 72) = Format3(s2 * 10, "##0") ' vzso
          End If
        End If
      Else
        ' Backwards on a one-way segment: the Hin dh is negated to match the direction of travel.
        Mid(s, Zz + 28) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.dH * -1, "###0.00000")
        Mid(s, Zz + 39) = Format3(rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.Weg, "###0")
      End If

      rProt.AddString(s)

      ' Comparison against the first segment's accuracy code, taken before the loop.
      If rPrj.HRStrecken(rHPStrecke.StrIdx(i)).Hin.hd.Genau <> hrg Then bz = True
    Next i


    rProt.AddString("")
    rProt.AddString(New String(" "c, mProtRand) & "Zusammengefasste Strecke")
    rProt.AddString(New String(" "c, mProtRand) & "------------------------")
    s = New String(" "c, ZL_QUER)
    Mid(s, 22) = "-"
    Mid(s, Zz) = Left(rHRStrecke.AP, 10) & "/" & Right(rHRStrecke.AP, 1)
    Mid(s, Zz + 15) = Left(rHRStrecke.EP, 10) & "/" & Right(rHRStrecke.EP, 1)
    Mid(s, Zz + 28) = Format3(rHRStrecke.Hin.Dh, "###0.00000")
    Mid(s, Zz + 39) = Format3(rHRStrecke.Hin.Weg, "###0")
    If rHRStrecke.hr = 2 Then
      Mid(s, Zz + 43) = Format3(rHRStrecke.Rueck.Dh, "###0.00000")
      Mid(s, Zz + 54) = Format3(rHRStrecke.Rueck.Weg, "###0")
      Mid(s, Zz + 60) = Format3(rHRStrecke.DiffDh, "##0")
      If rPrj.ZulWiderspruchStrecke3(rPrj.FGKennLand, rHRStrecke.Hin.Hd.Genau, rHRStrecke.Weg / 1000, s1, s2) Is Nothing Then
        Mid(s, Zz + 67) = Format3(s1 * 10, "##0") ' vzsu
        Mid(s, Zz + 72) = Format3(s2 * 10, "##0") ' vzso
      End If
      ' The "!" mark at Zz+76 appears only for a two-way merged strecke, though the return value
      ' reports the mismatch either way.
      If bz Then Mid(s, Zz + 76) = "!"
    End If
    rProt.AddString(s)

    rProt.AddString("")
    rProt.AddString("")
    AddProtHPStrecke = bz
  End Function
  Public Function WriteProtokoll() As clsErrCol
    ' Writes this instance's gathered sections to FileProt through the base class and returns its
    ' result collection.
    Return MyBase.AddToFile(mFileProt, False)
  End Function

End Class
