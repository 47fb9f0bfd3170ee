' Edits the settings of one ClsZWIRNDoc project in a form. ShowDaten copies the project's name,
' file paths and the bit flags in ProtModus and WorkModus into text boxes, check boxes and option
' buttons when the form loads. TakeValues writes them back and calls SaveProjekt each time the
' form is deactivated or closing. SetTest and ChkProtAll_CheckedChanged keep the enabled state of
' the check boxes in line with the test-calculation mode and the all-protocols choice. The
' point-data check box and path are written to the project as soon as they change, and the owner
' is told through the ZWIRNEvent delegate. Prj must be set before Load, because every handler
' reads mPrj.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports NivDatenLib

Public Class frmEditProjekt

    ''' <summary>
    ''' Project being edited; ShowDaten reads it and TakeValues writes into it directly, so changes
    ''' apply to the object the caller handed in.
    ''' </summary>
    Dim mPrj As ClsZWIRNDoc

    Public Property Prj() As ClsZWIRNDoc
        Get
            Return mPrj
        End Get
        Set(ByVal Value As ClsZWIRNDoc)
            mPrj = Value
        End Set
    End Property

    ''' <summary>
    ''' Delegate the owner assigns to receive notifications; TellToParent invokes it with an id.
    ''' </summary>
    Public ZWIRNEvent As NivDatenLib.ZWIRNEventHandler

    ''' <summary>
    ''' When True, PosMittig returns without moving the panel.
    ''' </summary>
    Private mStopEvent As Boolean = False

    ''' <summary>
    ''' Despite the name, mAbstYMin is the left and right margin in PosMittig and mAbstXMin the top
    ''' and bottom margin.
    ''' </summary>
    Private mAbstYMin As Integer = 10
    Private mAbstXMin As Integer = 10

    ''' <summary>
    ''' Fills the combo boxes first so that the SelectedIndex and SelectedValue assignments that
    ''' follow have items to select. Assigning Checked values here fires the CheckedChanged handlers
    ''' below, so their enabling logic runs during loading too.
    ''' </summary>
    Private Sub ShowDaten()

        lblDHHN.Visible = gOptPrg.IsDHHN

        FillcbKorrSt()
        FillcbAuftraggeber()

        txtProjekt.Text = mPrj.PrjName
        txtFileZWIRN.Text = mPrj.FileZWIRN
        txtFileLINIV.Text = mPrj.FileLINIV
        txtFileNIMEDA.Text = mPrj.FileNIMEDA
        txtFileProt.Text = mPrj.FileProtokoll
        ' This text equals FilePunktdaten, so TxtFilePunkte_TextChanged leaves the point-data
        ' check box alone while loading.
        txtFilePunkte.Text = mPrj.FilePunktdaten

        'Optionen:

        cbKorrSt.SelectedIndex = mPrj.IdxKorrStand

        ' Each protocol check box mirrors one bit of ProtModus; the And result is non-zero when
        ' the bit is set.
        chkProtAll.Checked = False
        If (mPrj.ProtModus And ClsZWIRNProt.PROT_EINZELSTRECKE) Then
            chkProtEinzel.Checked = True
        Else
            chkProtEinzel.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_HINRUECKSTRECKE) Then
            chkProtHinRueck.Checked = True
        Else
            chkProtHinRueck.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_FEHLER) Then
            chkProtFehler.Checked = True
        Else
            chkProtFehler.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_KALIBRIERUNG) Then
            chkProtKal.Checked = True
        Else
            chkProtKal.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_KORR) Then
            chkProtKorr.Checked = True
        Else
            chkProtKorr.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_HP) Then
            chkProtHP.Checked = True
        Else
            chkProtHP.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_LINIV) Then
            chkProtLINIV.Checked = True
        Else
            chkProtLINIV.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_FEHLERVERB) Then
            chkProtFehlerVerb.Checked = True
        Else
            chkProtFehlerVerb.Checked = False
        End If

        If (mPrj.ProtModus And ClsZWIRNProt.PROT_HEADERDATEN) Then
            chkProtHeader.Checked = True
        Else
            chkProtHeader.Checked = False
        End If

        ' Only the exact value 511 counts as all protocols; any other combination leaves the
        ' individual boxes enabled. This runs before SetTest, so SetTest(False) does not re-enable
        ' the boxes disabled here.
        If mPrj.ProtModus = 511 Then
            chkProtAll.Checked = True
            chkProtEinzel.Enabled = False
            chkProtHinRueck.Enabled = False
            chkProtFehler.Enabled = False
            chkProtKal.Enabled = False
            chkProtKorr.Enabled = False
            chkProtHP.Enabled = False
            chkProtLINIV.Enabled = False
            chkProtFehlerVerb.Enabled = False
            chkProtHeader.Enabled = False
        End If
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.TestPrjSP) Then
            chkWorkNIMEDA.Checked = True
        Else
            chkWorkNIMEDA.Checked = False
        End If

        'workPunktdaten
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.Punktdaten) Then
            ' The value matches WorkModus, so ChkWorkPunktdaten_CheckedChanged finds no change and
            ' sends no notification.
            chkWorkPunktdaten.Checked = True
        Else
            chkWorkPunktdaten.Checked = False
        End If

        'manuelle Kalibrierdatenauswahl
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.KalManuell) Then
            chkWorkkal.Checked = True
        Else
            chkWorkkal.Checked = False
        End If

        ' Any value other than 1 or 2, including 0, selects the third option, and TakeValues will
        ' then store 3.
        If mPrj.IdxOrdFehlergrenze = 1 Then
            OptFehler1.Checked = True
        ElseIf mPrj.IdxOrdFehlergrenze = 2 Then
            optFehler2.Checked = True
        Else
            OptFehler3.Checked = True
        End If

        ' SetTest is called explicitly because CheckedChanged does not fire when the box already
        ' has the assigned value.
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.TestBerechnung) Then
            chkWorkFehler.Checked = True
            Call SetTest(True)
        Else
            chkWorkFehler.Checked = False
            Call SetTest(False)
        End If

        If (mPrj.WorkModus And ClsZWIRNDoc.Work.TestPrjKorr) Then
            chkWorkLINIV.Checked = True
            chkWorkLINIVSort.Visible = True

            If (mPrj.WorkModus And ClsZWIRNDoc.Work.SortLINIV) Then
                chkWorkLINIVSort.Checked = True
            Else
                chkWorkLINIVSort.Checked = False
            End If
        Else
            chkWorkLINIV.Checked = False
            chkWorkLINIVSort.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies every control back into mPrj and saves. It runs on each deactivation and on closing,
    ''' so the project is saved repeatedly even when nothing changed.
    ''' </summary>
    Private Sub TakeValues()

        ' If nothing is selected, SelectedValue is Nothing and CType turns it into 0.
        mPrj.KeyAuftraggeber = CType(cbAuftraggeber.SelectedValue, Integer)

        mPrj.IdxKorrStand = cbKorrSt.SelectedIndex

        ' Setting a bit with Or and then toggling it with Xor always clears it, whatever its
        ' previous state; for example 5 Or 4 = 5, then 5 Xor 4 = 1. The same pattern is used for
        ' every flag below.
        If (chkWorkFehler.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestBerechnung)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.TestBerechnung)
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestBerechnung)
        End If

        If OptFehler1.Checked = True Then
            mPrj.IdxOrdFehlergrenze = 1
        ElseIf optFehler2.Checked = True Then
            mPrj.IdxOrdFehlergrenze = 2
        Else
            mPrj.IdxOrdFehlergrenze = 3
        End If

        'Optionen:
        If (chkProtEinzel.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_EINZELSTRECKE)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_EINZELSTRECKE)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_EINZELSTRECKE)
        End If
        If (chkProtFehler.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_FEHLER)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_FEHLER)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_FEHLER)
        End If
        If (chkProtFehlerVerb.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_FEHLERVERB)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_FEHLERVERB)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_FEHLERVERB)
        End If
        If (chkProtHinRueck.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HINRUECKSTRECKE)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_HINRUECKSTRECKE)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HINRUECKSTRECKE)
        End If
        If (chkProtHP.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HP)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_HP)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HP)
        End If
        If (chkProtKal.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_KALIBRIERUNG)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_KALIBRIERUNG)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_KALIBRIERUNG)
        End If
        If (chkProtKorr.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_KORR)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_KORR)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_KORR)
        End If
        If (chkProtLINIV.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_LINIV)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_LINIV)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_LINIV)
        End If

        If (chkProtHeader.Checked = False) Then
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HEADERDATEN)
            mPrj.ProtModus = (mPrj.ProtModus Xor ClsZWIRNProt.PROT_HEADERDATEN)
        Else
            mPrj.ProtModus = (mPrj.ProtModus Or ClsZWIRNProt.PROT_HEADERDATEN)
        End If

        'manuelle Kalibrierdatenauswahl
        If (chkWorkkal.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.KalManuell)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.KalManuell)

            If mPrj.LattenUsed IsNot Nothing Then
                Dim i1 As Integer
                Dim pt As clsZWIRNKalPaar

                For i1 = 0 To mPrj.LattenUsed.Count - 1
                    pt = CType(mPrj.LattenUsed.GetByIndex(i1), clsZWIRNKalPaar)
                    pt.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch
                    pt.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch

                    pt.Latte1.KalLatte = Nothing
                    pt.Latte2.KalLatte = Nothing
                Next
            End If
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.KalManuell)
        End If

        'LINIV:
        If (chkWorkLINIV.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestPrjKorr)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.TestPrjKorr)
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestPrjKorr)
        End If

        If (chkWorkLINIVSort.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.SortLINIV)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.SortLINIV)
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.SortLINIV)
        End If
        If (chkWorkNIMEDA.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestPrjSP)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.TestPrjSP)
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.TestPrjSP)
        End If

        'Punktdateien:
        Dim oldModePunkte As Boolean

        ' The previous point-data mode must be read before the flag is rewritten below, otherwise
        ' the comparison could never see a difference.
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.Punktdaten) Then
            oldModePunkte = True
        Else
            oldModePunkte = False
        End If

        ' ChkWorkPunktdaten_CheckedChanged has already updated the flag and, when checking, also
        ' the path, so this test mostly catches a path changed while the mode stayed off.
        If oldModePunkte <> chkWorkPunktdaten.Checked Or
            mPrj.FilePunktdaten <> txtFilePunkte.Text Then
            '5.4.2004
            mPrj.ChgData = 1
        End If

        ' The path is stored whether or not point-data mode is on.
        mPrj.FilePunktdaten = txtFilePunkte.Text

        If (chkWorkPunktdaten.Checked = False) Then
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.Punktdaten)
            mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.Punktdaten)
        Else
            mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.Punktdaten)
        End If

        mPrj.SaveProjekt()

    End Sub

    ''' <summary>
    ''' Any exception from the notification is swallowed, including the one raised when ZWIRNEvent
    ''' was never assigned. DoEvents then lets pending messages run before the caller continues.
    ''' </summary>
    Private Sub TellToParent(ByVal id As Integer)

        Try
            Dim e As NivDatenLib.clsZWIRNEventArgs = New NivDatenLib.clsZWIRNEventArgs()
            e.Id = id
            ZWIRNEvent(Me, e)
        Catch
        End Try

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' True enables the error-limit options and locks the NIMEDA and LINIV work options and five
    ''' protocol boxes. False reverses this but re-enables the protocol boxes only when the
    ''' all-protocols box is off, so it does not undo that lock.
    ''' </summary>
    Private Sub SetTest(ByVal [switch] As Boolean)

        If [switch] = False Then
            lblZS.ForeColor = Color.Gray
            chkWorkNIMEDA.Enabled = True
            chkWorkLINIV.Enabled = True
            chkWorkLINIVSort.Enabled = True
            OptFehler1.Enabled = False
            optFehler2.Enabled = False
            OptFehler3.Enabled = False

            If chkProtAll.Checked = False Then
                chkProtKal.Enabled = True
                chkProtKorr.Enabled = True
                chkProtHP.Enabled = True
                chkProtLINIV.Enabled = True
                chkProtFehlerVerb.Enabled = True
            End If
        Else
            chkProtKal.Enabled = False
            chkProtKorr.Enabled = False
            chkProtLINIV.Enabled = False
            chkProtHP.Enabled = False
            chkProtFehlerVerb.Enabled = False
            lblZS.ForeColor = Color.Black
            chkWorkNIMEDA.Enabled = False
            chkWorkLINIV.Enabled = False
            chkWorkLINIVSort.Enabled = False
            OptFehler1.Enabled = True
            optFehler2.Enabled = True
            OptFehler3.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Saving on Deactivate means switching to another window commits and saves the edits.
    ''' </summary>
    Private Sub FrmEditProjekt_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Call TakeValues()
    End Sub

    Private Sub FrmEditProjekt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call TakeValues()
    End Sub

    ''' <summary>
    ''' ShowDaten runs after PosMittig, so mPrj must already be set when the form is shown.
    ''' </summary>
    Private Sub FrmEditProjekt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PosMittig()
        Call ShowDaten()
    End Sub

    ''' <summary>
    ''' Items are added in KorrStaende order, so SelectedIndex doubles as the index into KorrStaende
    ''' used by TakeValues and ShowToolTextKorrStand.
    ''' </summary>
    Private Sub FillcbKorrSt()

        Dim std As NivDatenLib.clsNivKorrStand
        Dim i1 As Integer

        cbKorrSt.Items.Clear()

        For i1 = 0 To mPrj.KorrStaende.Count - 1
            std = mPrj.KorrStaende.Item(i1)

            cbKorrSt.Items.Add(std.Kenn)

        Next i1

    End Sub

    ''' <summary>
    ''' DisplayMember and ValueMember are set before DataSource, so SelectedValue can then select
    ''' the entry whose Kenn equals the project's key.
    ''' </summary>
    Private Sub FillcbAuftraggeber()

        Dim rList As SortedList
        Dim li As ArrayList

        cbAuftraggeber.Items.Clear()

        rList = gOptPrg.SchlTab.TabStellen

        li = GetSchlTabTabSortedByBez(rList)

        cbAuftraggeber.DisplayMember = "Bez"
        cbAuftraggeber.ValueMember = "Kenn"
        cbAuftraggeber.DataSource = li
        cbAuftraggeber.SelectedValue = mPrj.KeyAuftraggeber

    End Sub

    ''' <summary>
    ''' Returns the records as a list ordered by Bez. Appending the original index to the key keeps
    ''' records with the same Bez from colliding, since SortedList.Add throws on a duplicate key.
    ''' Ties are ordered as strings, so indices 10 and 2 sort as "10" before "2".
    ''' </summary>
    Private Function GetSchlTabTabSortedByBez(ByVal rListe As SortedList) As ArrayList

        Dim rListSorted As SortedList
        Dim rListNew As ArrayList
        Dim i1 As Integer
        Dim tabsTz As NivDatenLib.clsNivSTabSatz

        rListSorted = New SortedList()
        rListNew = New ArrayList
        For i1 = 0 To rListe.Count - 1
            tabsTz = CType(rListe.GetByIndex(i1), NivDatenLib.clsNivSTabSatz)
            rListSorted.Add(tabsTz.Bez & i1.ToString, tabsTz)
        Next i1

        For i1 = 0 To rListSorted.Count - 1
            tabsTz = CType(rListSorted.GetByIndex(i1), NivDatenLib.clsNivSTabSatz)
            rListNew.Add(tabsTz)
        Next

        GetSchlTabTabSortedByBez = rListNew

    End Function
    ''' <summary>
    ''' Linear search for the position of the record whose Kenn equals key; returns -1 when none
    ''' matches and the first match when several do.
    ''' </summary>
    Private Function GetIdxAuftraggeberByKey(ByVal rList As SortedList,
                                       ByVal key As Integer) As Integer
        Dim i1 As Integer

        For i1 = 0 To rList.Count - 1
            If CType(rList.GetByIndex(i1), NivDatenLib.clsNivSTabSatz).Kenn = key Then
                GetIdxAuftraggeberByKey = i1
                Exit Function
            End If
        Next i1

        GetIdxAuftraggeberByKey = -1

    End Function


    ''' <summary>
    ''' Any failure, such as an index out of range or a record of another type, yields 0 instead of
    ''' an exception.
    ''' </summary>
    Private Function GetKeyAuftraggeberByIdx(ByVal rList As SortedList,
                                       ByVal idx As Integer) As Integer
        Try
            Return CType(rList.GetByIndex(idx), NivDatenLib.clsNivSTabSatz).Kenn
        Catch
            Return 0
        End Try
    End Function

    Private Sub CmdFilePunkte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFilePunkte.Click

        ' Any error jumps to the label at the end, so a failed dialog just leaves the path
        ' unchanged.
        On Error GoTo Err_Cmd

        FileDiaOpen.FileName = ""
        FileDiaOpen.InitialDirectory = gOptPrg.PfadProjekt
        ' The pattern *.p* matches every extension beginning with p, not only .p.
        FileDiaOpen.Filter = "Punktdateien (*.p)|*.p*|Alle Dateien (*.*)|*.*"
        If FileDiaOpen.ShowDialog() = DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                ' The text box is set before FilePunktdaten, so TxtFilePunkte_TextChanged still
                ' sees the old path and unchecks point-data mode, which clears the flag and sends
                ' notification 9.
                txtFilePunkte.Text = FileDiaOpen.FileName
                mPrj.FilePunktdaten = txtFilePunkte.Text
            End If
        End If

Err_Cmd:

    End Sub

    ''' <summary>
    ''' Shows the text of the selected correction state as the tooltip of the sender; -1 means
    ''' nothing is selected, for example right after the list was cleared.
    ''' </summary>
    Private Sub ShowToolTextKorrStand(ByVal sender As Object)

        Dim ix As Integer

        ix = cbKorrSt.SelectedIndex
        If ix >= 0 Then
            Me.ToolTip1.SetToolTip(sender, mPrj.KorrStaende.Item(ix).text)
        End If

    End Sub
    Private Sub CbKorrSt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbKorrSt.SelectedIndexChanged
        Call ShowToolTextKorrStand(sender)
    End Sub

    Private Sub ChkWorkFehler_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWorkFehler.CheckedChanged
        Call SetTest(chkWorkFehler.Checked)
    End Sub

    ''' <summary>
    ''' Without test calculation, all nine boxes are checked and locked, and unchecking only unlocks
    ''' them, leaving them checked. With test calculation, only three are checked, and unchecking
    ''' unlocks just four, keeping the boxes locked by SetTest(True).
    ''' </summary>
    Private Sub ChkProtAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProtAll.CheckedChanged

        If chkWorkFehler.Checked = False Then
            If chkProtAll.Checked = True Then
                chkProtEinzel.Checked = True
                chkProtHinRueck.Checked = True
                chkProtFehler.Checked = True
                chkProtKal.Checked = True
                chkProtKorr.Checked = True
                chkProtHP.Checked = True
                chkProtLINIV.Checked = True
                chkProtFehlerVerb.Checked = True
                chkProtHeader.Checked = True
                chkProtEinzel.Enabled = False
                chkProtHinRueck.Enabled = False
                chkProtFehler.Enabled = False
                chkProtKal.Enabled = False
                chkProtKorr.Enabled = False
                chkProtHP.Enabled = False
                chkProtLINIV.Enabled = False
                chkProtFehlerVerb.Enabled = False
                chkProtHeader.Enabled = False
            Else
                chkProtEinzel.Enabled = True
                chkProtHinRueck.Enabled = True
                chkProtFehler.Enabled = True
                chkProtKal.Enabled = True
                chkProtKorr.Enabled = True
                chkProtHP.Enabled = True
                chkProtLINIV.Enabled = True
                chkProtFehlerVerb.Enabled = True
                chkProtHeader.Enabled = True
            End If
        Else
            If chkProtAll.Checked = True Then
                chkProtEinzel.Checked = True
                chkProtHinRueck.Checked = True
                chkProtFehler.Checked = True
                chkProtEinzel.Enabled = False
                chkProtHinRueck.Enabled = False
                chkProtFehler.Enabled = False
                chkProtKal.Enabled = False
                chkProtKorr.Enabled = False
                chkProtHP.Enabled = False
                chkProtLINIV.Enabled = False
                chkProtFehler.Enabled = False
                chkProtHeader.Enabled = False
            Else
                chkProtEinzel.Enabled = True
                chkProtHinRueck.Enabled = True
                chkProtFehler.Enabled = True
                chkProtHeader.Enabled = True
            End If
        End If

    End Sub

    Private Sub ChkWorkLINIV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWorkLINIV.CheckedChanged

        If chkWorkLINIV.Checked = False Then
            chkWorkLINIVSort.Visible = False
        Else
            chkWorkLINIVSort.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Moves panFrame by the difference between its current and target position, so repeated calls
    ''' at an unchanged size move it by zero.
    ''' </summary>
    Private Sub PosMittig()
        Dim xl As Integer = 0
        Dim yl As Integer = 0

        If mStopEvent = True Then
            Exit Sub
        End If

        Dim restX As Integer
        Dim restY As Integer

        ' Centres panFrame in the client area with at least the margin on each side. With client
        ' width 1000, panel 810 and margin 10, restX = 170 and startX = 95. If the panel does not
        ' fit, it is pinned at the margin. CInt rounds halves to even, so restX 5 gives 2.
        restX = ClientSize.Width - (panFrame.Width + 2 * mAbstYMin)
        restY = ClientSize.Height - (panFrame.Height + 2 * mAbstXMin)

        Dim startX As Integer
        Dim startY As Integer

        If restX > 0 Then
            startX = mAbstYMin + CInt(restX / 2)
        Else
            startX = mAbstYMin
        End If
        xl = startX - panFrame.Left

        If restY > 0 Then
            startY = mAbstXMin + CInt(restY / 2)
        Else
            startY = mAbstXMin
        End If
        yl = startY - panFrame.Top

L_Exit:

        ' Adjusting Left and Top relative to the current position gives the same result as
        ' assigning startX and startY.
        panFrame.Left += xl
        panFrame.Top += yl
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Resize, Shown and Load all recentre the panel so it follows every change of the client area.
    ''' </summary>
    Private Sub FrmEditProjekt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call PosMittig()
    End Sub

    Private Sub FrmEditProjekt_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call PosMittig()
    End Sub

    Private Sub FrmEditProjekt_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    ''' <summary>
    ''' Editing the path away from the stored one switches point-data mode off, so the new file is
    ''' only used after the mode is switched on again.
    ''' </summary>
    Private Sub TxtFilePunkte_TextChanged(sender As Object, e As EventArgs) Handles txtFilePunkte.TextChanged
        If txtFilePunkte.Text <> mPrj.FilePunktdaten Then
            If chkWorkPunktdaten.Checked = True Then
                chkWorkPunktdaten.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the box differs from the flag in WorkModus, so programmatic assignments that
    ''' match the project do nothing. Checking stores the current path, sets the flag and sends 8;
    ''' unchecking clears the flag and sends 9.
    ''' </summary>
    Private Sub ChkWorkPunktdaten_CheckedChanged(sender As Object, e As EventArgs) Handles chkWorkPunktdaten.CheckedChanged
        Dim oldWorkMode As Boolean = False

        If (mPrj.WorkModus And ClsZWIRNDoc.Work.Punktdaten) Then
            oldWorkMode = True
        End If

        If chkWorkPunktdaten.Checked <> oldWorkMode Then
            If chkWorkPunktdaten.Checked Then
                mPrj.FilePunktdaten = txtFilePunkte.Text
                mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.Punktdaten)

                Call TellToParent(8)
            Else
                mPrj.WorkModus = (mPrj.WorkModus Or ClsZWIRNDoc.Work.Punktdaten)
                mPrj.WorkModus = (mPrj.WorkModus Xor ClsZWIRNDoc.Work.Punktdaten)

                Call TellToParent(9)
            End If
        End If

    End Sub
End Class
