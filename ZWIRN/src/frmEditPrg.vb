' A settings dialog that copies program options from the shared gOptPrg object into its controls,
' lets the user change paths and files through folder and file dialogs, and writes the values back
' to gOptPrg and saves them when closed through OK. Edit must be set before the form loads,
' because Load reads it once to enable or lock the path controls. The country combo box is filled
' from the library's country list, and mLaender keeps the codes in the same order as the combo
' items, so a selected index maps directly to a code.
Option Strict Off
Option Explicit On

Imports FB712EngToolsLib.modFB712EngTools


Imports System.IO
Imports System.Collections


Public Class frmEditPrg
    Private mEdit As Boolean
    ''' <summary>
    ''' Set to True only by CmdOK_Click; FormClosing reads it to decide whether to validate and
    ''' save.
    ''' </summary>
    Private mflgOK As Boolean
    ''' <summary>
    ''' Country codes in combo-box order: item i of cbLaender belongs to mLaender(i). Filled by
    ''' LaenderToCb.
    ''' </summary>
    Private mLaender() As Integer

    ''' <summary>
    ''' Read only in Load, so changing it after the form has loaded does not re-enable or lock any
    ''' control.
    ''' </summary>
    Public Property Edit() As Boolean
        Get
            Edit = mEdit
        End Get

        Set(ByVal Value As Boolean)
            mEdit = Value
        End Set
    End Property

    Private Sub FrmEditPrg_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Checks and saving run only after OK. Cancel, the title-bar close button and any other
        ' close skip them. Setting e.Cancel keeps the dialog open so the user can correct the
        ' entry; the flag is cleared, so only the next OK checks again.
        If mflgOK = True Then
            mflgOK = False
            If Directory.Exists(txtDirProjekte.Text) = False Then
                MsgBox("Ungültiger Pfad für Verfahrensdateien")
                e.Cancel = True
                Exit Sub
            End If

            ' With the key database on, the key file must be given and exist, and the calibration
            ' folder is not checked. Otherwise the key table must be given and exist, and the
            ' calibration folder must exist only if it is filled in; an empty one is accepted.
            If chkUseSchlDB.Checked = True Then
                If txtFileSchlTab.Text <> "" Then
                    If File.Exists(txtFileSchlTab.Text) = False Then
                        MsgBox("Schlüsseldatenbank nicht vorhanden")
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    MsgBox("keine Schlüsseldatenbank angegeben")
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                If txtFileSchlTab.Text <> "" Then
                    If File.Exists(txtFileSchlTab.Text) = False Then
                        MsgBox("Schlüsseltabelle nicht vorhanden")
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    MsgBox("Keine Schlüsseltabelle angegeben")
                    e.Cancel = True
                    Exit Sub
                End If

                If txtDirKals.Text <> "" Then

                    If Directory.Exists(txtDirKals.Text) = False Then
                        MsgBox("Ungültiger Pfad für Kalibrierdateien")
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' Nothing is selected when no stored code matched in LaenderToCb and the user made no
            ' choice, so OK is refused until a country is picked.
            If cbLaender.SelectedIndex < 0 Then
                MsgBox("Ungültige Länderkennung für Fehlergrenzen")
                e.Cancel = True
                Exit Sub
            End If

            ' Values reach gOptPrg only after every check has passed, so a refused OK leaves the
            ' global options unchanged.
            gOptPrg.PfadKals = txtDirKals.Text
            gOptPrg.PfadProjekt = txtDirProjekte.Text
            gOptPrg.FileSchltab = txtFileSchlTab.Text
            gOptPrg.FileLiSchl = txtFileLiSchlTab.Text
            gOptPrg.FileEditor = txtEditor.Text
            gOptPrg.IsDHHN = chkDHHN.Checked
            gOptPrg.UseSchlDB = chkUseSchlDB.Checked

            Dim index As Integer = cbLaender.SelectedIndex
            ' The index was checked to be non-negative above, and mLaender has one code per combo
            ' item, so it stays in range.
            gOptPrg.FGKennLand = mLaender(index)
            gOptPrg.Versionsprüfung = ChkUpdateprüfung.Checked

            gOptPrg.SaveOptions()


        End If

    End Sub

    Private Sub FrmEditPrg_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtDirKals.Text = gOptPrg.PfadKals
        txtDirProjekte.Text = gOptPrg.PfadProjekt
        txtFileSchlTab.Text = gOptPrg.FileSchltab
        txtFileLiSchlTab.Text = gOptPrg.FileLiSchl
        txtEditor.Text = gOptPrg.FileEditor
        chkDHHN.Checked = gOptPrg.IsDHHN
        chkUseSchlDB.Checked = gOptPrg.UseSchlDB
        ChkUpdateprüfung.Checked = gOptPrg.Versionsprüfung

        ' Cleared so that only an OK click made after loading triggers validation and saving.
        mflgOK = False

        txtFileLiSchlTab.Enabled = mEdit
        txtFileSchlTab.Enabled = mEdit
        txtDirKals.Enabled = mEdit
        txtDirProjekte.Enabled = mEdit
        cmdDirProjekte.Enabled = mEdit
        cmdFileSchlTab.Enabled = mEdit
        cmdFileLiSchlTab.Enabled = mEdit
        chkUseSchlDB.Enabled = mEdit
        chkDHHN.Enabled = mEdit
        ' Setting chkUseSchlDB above can fire its CheckedChanged handler, which ignores mEdit;
        ' this line adds the mEdit condition afterwards.
        cmdDirkals.Enabled = mEdit And Not chkUseSchlDB.Checked
        cbLaender.Enabled = mEdit

        LaenderToCb()

    End Sub

    Private Sub LaenderToCb()

        Dim lc As Integer
        Dim llaenderkennung As Integer
        Dim ldatum As Integer
        Dim lLaenderInfo As String
        Dim larrLaenderInfo As ArrayList

        ' The array is sized from the count first, and its first element is then passed to
        ' GetLaenderkennungen; this is how mLaender is filled before the loop reads mLaender(i).
        GetAnzahlLaender(lc)

        ReDim mLaender(0 To lc - 1)

        GetLaenderkennungen(mLaender(0))

        Dim i As Integer

        For i = 0 To lc - 1
            llaenderkennung = mLaender(i)
            ' A 255-space buffer is passed to GetInfoLand to receive the country text. The text is
            ' split at commas, and the second field (index 1) becomes the display name.
            lLaenderInfo = New String(" "c, 255)
            GetInfoLand(llaenderkennung, lLaenderInfo, ldatum)
            larrLaenderInfo = FB712EngToolsLib.modFB712EngTools.TokensToArrayList2(lLaenderInfo, ",")
            Dim laenderName As String = CStr(larrLaenderInfo(1))
            cbLaender.Items.Add(laenderName)
        Next

        ' Selects the item whose code equals the stored FGKennLand. If no code matches, nothing is
        ' selected.
        For i = 0 To lc - 1
            llaenderkennung = mLaender(i)
            If llaenderkennung = gOptPrg.FGKennLand Then
                cbLaender.SelectedIndex = i
                Exit For
            End If

        Next



    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        mflgOK = True
        Close()
    End Sub

    Private Sub CmdBreak_Click(sender As Object, e As EventArgs) Handles cmdBreak.Click
        ' Clearing the flag makes FormClosing skip validation and saving, so the stored options
        ' stay as they were.
        mflgOK = False
        Close()
    End Sub

    Private Sub CmdDirProjekte_Click(sender As Object, e As EventArgs) Handles cmdDirProjekte.Click

        ' The dialog opens at the current entry, and the text box changes only if the user
        ' confirms.
        FolderDia.SelectedPath = txtDirProjekte.Text

        If FolderDia.ShowDialog() = DialogResult.OK Then
            txtDirProjekte.Text = FolderDia.SelectedPath
        End If
    End Sub

    Private Sub CmdFileSchlTab_Click(sender As Object, e As EventArgs) Handles cmdFileSchlTab.Click

        ' The filter and default name follow the check box, so the same text box holds either an
        ' .accdb database or a .dat table.
        If chkUseSchlDB.Checked = True Then
            FileDiaOpen.Filter = "Schlüssel-DB (*.accdb)|*.accdb*|Alle Dateien (*.*)|*.*"
            FileDiaOpen.FileName = "*.accdb"
        Else
            FileDiaOpen.Filter = "Schlüsseltabellen (*.dat)|*.dat*|Alle Dateien (*.*)|*.*"
            FileDiaOpen.FileName = "*.dat"
        End If

        FileDiaOpen.Title = "Schlüsseltabelle  auswählen"

        If FileDiaOpen.ShowDialog() = DialogResult.OK Then
            ' Only a non-empty file name replaces the text box contents.
            If FileDiaOpen.FileName <> "" Then
                txtFileSchlTab.Text = FileDiaOpen.FileName
            End If

        End If
    End Sub

    Private Sub CmdFileLiSchlTab_Click(sender As Object, e As EventArgs) Handles cmdFileLiSchlTab.Click

        FileDiaOpen.Filter = "Linien-Schleifen-Tabellen (*.dat)|*.dat*|Alle Dateien (*.*)|*.*"
        FileDiaOpen.FileName = "*.dat"

        FileDiaOpen.Title = "Linien-Schleifen-Tabelle auswählen"

        If FileDiaOpen.ShowDialog() = DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                txtFileLiSchlTab.Text = FileDiaOpen.FileName
            End If

        End If

    End Sub

    Private Sub CmdFileEditor_Click(sender As Object, e As EventArgs) Handles cmdFileEditor.Click

        FileDiaOpen.Filter = "Editierprogramme (*.exe)|*.exe*|Alle Dateien (*.*)|*.*"
        FileDiaOpen.FileName = "*.exe"

        FileDiaOpen.Title = "Editierprogramm auswählen"

        If FileDiaOpen.ShowDialog() = DialogResult.OK Then
            If FileDiaOpen.FileName <> "" Then
                txtEditor.Text = FileDiaOpen.FileName
            End If

        End If

    End Sub

    Private Sub ChkUseSchlDB_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSchlDB.CheckedChanged

        If chkUseSchlDB.Checked = True Then
            lblSchlTab.Text = "Schlüssel-DB"
        Else
            lblSchlTab.Text = "Schlüsseltabelle"
        End If

        ' With the key database on, the calibration path becomes read-only and its button is
        ' disabled. Its text is still written to gOptPrg on OK, but it is not checked.
        lblDirKals.Enabled = Not chkUseSchlDB.Checked
        txtDirKals.ReadOnly = chkUseSchlDB.Checked
        cmdDirkals.Enabled = Not chkUseSchlDB.Checked

    End Sub

    Private Sub CmdDirkals_Click(sender As Object, e As EventArgs) Handles cmdDirkals.Click

        ' As with the project folder, the text box is updated only when the folder dialog returns
        ' OK.
        FolderDia.SelectedPath = txtDirKals.Text

        If FolderDia.ShowDialog() = DialogResult.OK Then
            txtDirKals.Text = FolderDia.SelectedPath
        End If

    End Sub


End Class
