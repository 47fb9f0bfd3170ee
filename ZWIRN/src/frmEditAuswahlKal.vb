' Lets the user choose, for each of the two staffs of a pair, whether its calibration is applied
' automatically, taken manually from a chosen calibration date, or not applied at all. The caller
' sets Lattenpaar and Kals before showing the form. Load fills both date boxes from Kals, filtered
' per staff, and then shows the pair's current settings on the option buttons. Choices are written
' back into the pair only while closing, through GetDatenFrom. The OK button sets mOK so that
' FormClosing applies and validates directly, while any other close compares the controls with the
' pair and asks whether to apply the changes.
Imports FB712EngToolsLib
Imports NivDatenLib

Public Class frmEditAuswahlKal
    ''' <summary>
    ''' Pair being edited. GetDatenFrom changes its two staffs in place, so the object the caller
    ''' passed in carries the results.
    ''' </summary>
    Private mPaar As clsZWIRNKalPaar
    ''' <summary>
    ''' Calibrations of all staffs. It may be Nothing, and then KalsToCb lists no dates.
    ''' </summary>
    Private mKals As clsKalsLatten

    
    ''' <summary>
    ''' Set by the OK button and cleared by the cancel button. FormClosing uses it to choose between
    ''' validating directly and asking about unsaved changes.
    ''' </summary>
    Private mOK As Boolean = False

    Public Property Lattenpaar() As clsZWIRNKalPaar
        Get
            Return mPaar
        End Get
        Set(ByVal value As clsZWIRNKalPaar)
            mPaar = value
        End Set
    End Property

    Public Property Kals() As clsKalsLatten
        Get
            Return mKals
        End Get
        Set(ByVal value As clsKalsLatten)
            mKals = value
        End Set
    End Property

    

    ''' <summary>
    ''' KalsToCb must run before AktViewOption, because a staff's stored calibration can only be
    ''' selected once the date boxes hold the candidates. The last ChangeOption covers the case
    ''' where setting Checked raises no CheckedChanged because that button was already checked.
    ''' </summary>
    Private Sub AktView()
        txtLatte1.Text = mPaar.Latte1.NrLatte
        txtLatte2.Text = mPaar.Latte2.NrLatte
        KalsToCb(mPaar.Latte1, mPaar.Latte2)
        AktViewOption()
        ChangeOption()

    End Sub

    Private Sub frmEditAuswahlKal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim AErrCol As clsErrCol

        ' Reached through cmdOK_Click. On a validation error the close is cancelled and the result
        ' is reset to Cancel. mOK stays True, so a later close also validates directly until the
        ' cancel button is clicked.
        If mOK Then
            AErrCol = GetDatenFrom()
            If AErrCol IsNot Nothing Then
                ShowErrCol(AErrCol)
                e.Cancel = True
                Me.DialogResult = DialogResult.Cancel
            End If
            Exit Sub
        End If

        ' Reached on any other close. Yes applies the changes like OK, No closes without touching
        ' the pair, and Cancel keeps the form open.
        If (IsChanged()) Then
            Select Case MsgBox("Festlegungen des Lattenpaares wurden verändert. Übernehmen?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    AErrCol = GetDatenFrom()
                    If AErrCol IsNot Nothing Then
                        ShowErrCol(AErrCol)
                        e.Cancel = True
                        Me.DialogResult = DialogResult.Cancel
                    Else
                        Me.DialogResult = DialogResult.OK
                    End If

                Case MsgBoxResult.No

                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub frmEditAuswahlKal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AktView()

    End Sub

    Private Sub AktViewOption()
        ' Any KalUse other than Automatisch or Manuell is shown as no calibration.
        If mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            optAuto1.Checked = True
        ElseIf mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            optManuell1.Checked = True
            cbDatum1.SelectedItem = mPaar.Latte1.KalLatte
        Else
            optNo1.Checked = True
        End If

        If mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            optAuto2.Checked = True
        ElseIf mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            optManuell2.Checked = True
            cbDatum2.SelectedItem = mPaar.Latte2.KalLatte
        Else
            optNo2.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Fills each date box with the calibrations whose staff number and staff type match that
    ''' staff.
    ''' </summary>
    Private Sub KalsToCb(ByVal pLatte1 As clsZWIRNKalLatte, ByVal pLatte2 As clsZWIRNKalLatte)
        Dim i As Long
        Dim AKalLatte As clsKalLatte
        Dim aKey As String
        Dim ASort As SortedList

        ASort = New SortedList

        cbDatum1.Items.Clear()
        If mKals Is Nothing Then Exit Sub

        For i = 0 To mKals.Count - 1
            AKalLatte = mKals.Item(CInt(i))
            If AKalLatte.Latte.Nr = pLatte1.NrLatte And AKalLatte.Latte.KeyTyp = pLatte1.TypLatte Then
                aKey = AKalLatte.DatumToSort

                ' SortedList orders entries by DatumToSort, and its Add throws ArgumentException
                ' for a key already present. One staff's calibrations therefore need distinct
                ' DatumToSort values.
                ASort.Add(aKey, AKalLatte)
            End If
        Next i

        cbDatum1.DisplayMember = "Datum"
        For i = 0 To ASort.Count - 1
            AKalLatte = ASort.GetByIndex(CInt(i))

            ' Inserting each entry at index 0 reverses the order. Keys A < B < C end up listed as
            ' C, B, A, so the last key in sort order is at the top and is selected by default.
            cbDatum1.Items.Insert(0, AKalLatte)
        Next i
        If cbDatum1.Items.Count > 0 Then
            cbDatum1.SelectedIndex = 0
        End If

        ASort.Clear()
        cbDatum2.Items.Clear()

        For i = 0 To mKals.Count - 1
            AKalLatte = mKals.Item(CInt(i))
            If AKalLatte.Latte.Nr = pLatte2.NrLatte And AKalLatte.Latte.KeyTyp = pLatte2.TypLatte Then
                aKey = AKalLatte.DatumToSort
                ASort.Add(aKey, AKalLatte)
            End If
        Next i

        cbDatum2.DisplayMember = "Datum"
        For i = 0 To ASort.Count - 1
            AKalLatte = ASort.GetByIndex(CInt(i))
            cbDatum2.Items.Insert(0, AKalLatte)
        Next i
        If cbDatum2.Items.Count > 0 Then
            cbDatum2.SelectedIndex = 0
        End If
    End Sub

    Private Sub optAuto1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAuto1.CheckedChanged
        ChangeOption()
    End Sub

    Private Sub optNo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNo1.CheckedChanged
        ChangeOption()
    End Sub

    Private Sub optManuell1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optManuell1.CheckedChanged
        ChangeOption()
    End Sub

    Private Sub optAuto2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAuto2.CheckedChanged
        ChangeOption()
    End Sub

    Private Sub optNo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNo2.CheckedChanged
        ChangeOption()
    End Sub

    Private Sub optManuell2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optManuell2.CheckedChanged
        ChangeOption()
    End Sub

    ''' <summary>
    ''' Each date box shows only while Manuell is chosen for its staff.
    ''' </summary>
    Private Sub ChangeOption()
        cbDatum1.Visible = (optManuell1.Checked)
        cbDatum2.Visible = (optManuell2.Checked)
    End Sub


     ''' <summary>
     ''' Writes the controls into mPaar step by step, so a valid first staff is already applied even
     ''' when the second one fails. Returns Nothing when there is no error, which is why callers
     ''' test IsNot Nothing.
     ''' </summary>
     Private Function GetDatenFrom() As clsErrCol
        Dim AErrCol As clsErrCol
        Dim AKal As clsKalLatte
        AErrCol = New clsErrCol

        If optManuell1.Checked Then
            If cbDatum1.SelectedIndex >= 0 Then
                AKal = cbDatum1.SelectedItem
                ' Clears the previous calibration's Used flag before marking the new one. If both
                ' are the same object, the flag ends as True, because True is set last.
                If mPaar.Latte1.KalLatte IsNot Nothing Then mPaar.Latte1.KalLatte.Used = False
                AKal.Used = True
                mPaar.Latte1.KalLatte = AKal
                mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell
            Else
                ' Manuell was chosen, but the date box is empty because no matching calibration
                ' exists.
                AErrCol.AddString("Es steht keine Kalibrierung für die Latte " & mPaar.Latte1.NrLatte & " zur Auswahl")
            End If
        Else
            ' Without a manual choice, no specific calibration is kept.
            mPaar.Latte1.KalLatte = Nothing
            If optAuto1.Checked Then
                mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch
            Else
                mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Keine
            End If
        End If

        If optManuell2.Checked Then
            If cbDatum2.SelectedIndex >= 0 Then
                AKal = cbDatum2.SelectedItem
                If mPaar.Latte2.KalLatte IsNot Nothing Then mPaar.Latte2.KalLatte.Used = False
                AKal.Used = True
                mPaar.Latte2.KalLatte = AKal
                mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell
            Else
                AErrCol.AddString("Es steht keine Kalibrierung für die Latte " & mPaar.Latte2.NrLatte & " zur Auswahl")
            End If
        Else
            mPaar.Latte2.KalLatte = Nothing
            If optAuto2.Checked Then
                mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch
            Else
                mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Keine
            End If
        End If

        If AErrCol.Count = 0 Then
            AErrCol = Nothing
        Else
            AErrCol.Name = "Fehler bei Auswahl der Kalibrierdaten"
        End If

        Return AErrCol
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        mOK = True
        ' Setting DialogResult closes a modal form. That raises FormClosing, which then validates
        ' because mOK is True.
        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Compares the option buttons with the stored KalUse first. The selected date is compared by
    ''' Key only when both say Manuell. For example, a stored Automatisch with optManuell1 checked
    ''' returns True at once. KalLatte.Key is read without a Nothing check, relying on a Manuell
    ''' staff always holding a KalLatte, which GetDatenFrom sets together with that mode.
    ''' </summary>
    Private Function IsChanged() As Boolean
        If optManuell1.Checked Then
            If mPaar.Latte1.KalUse <> clsZWIRNKalLatte.enuKalUse.Manuell Then Return True
        ElseIf optAuto1.Checked Then
            If mPaar.Latte1.KalUse <> clsZWIRNKalLatte.enuKalUse.Automatisch Then Return True
        Else
            If mPaar.Latte1.KalUse <> clsZWIRNKalLatte.enuKalUse.Keine Then Return True
        End If

        If mPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            If cbDatum1.SelectedIndex >= 0 Then
                Dim AKal As clsKalLatte
                AKal = cbDatum1.SelectedItem
                If mPaar.Latte1.KalLatte.Key <> AKal.Key Then Return True
            End If
        End If

        If optManuell2.Checked Then
            If mPaar.Latte2.KalUse <> clsZWIRNKalLatte.enuKalUse.Manuell Then Return True
        ElseIf optAuto2.Checked Then
            If mPaar.Latte2.KalUse <> clsZWIRNKalLatte.enuKalUse.Automatisch Then Return True
        Else
            If mPaar.Latte2.KalUse <> clsZWIRNKalLatte.enuKalUse.Keine Then Return True
        End If

        If mPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            If cbDatum2.SelectedIndex >= 0 Then
                Dim AKal As clsKalLatte
                AKal = cbDatum2.SelectedItem
                If mPaar.Latte2.KalLatte.Key <> AKal.Key Then Return True
            End If
        End If

        Return False
    End Function

    Private Sub cmdBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBreak.Click
        ' Clearing mOK sends the close through the change check, so edits can still be applied if
        ' the user answers Yes.
        mOK = False
        Me.DialogResult = DialogResult.Cancel

    End Sub
End Class
