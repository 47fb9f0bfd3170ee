#Region " "

' Projekt : Zwirn
' Modul   : frmEditAuswahlKals.vb
' Zweck   : Festlegung, welche Kalibrierung für die Berechnung der Höhendifferenzen für ein
'           Lattenpaar, durch das man sich durch die Gehrichtung festgelegt ist. Als Ergebnis der
'           Festlegung kann man entweder die manuelle Auswahl der maximal drei für jede Messfolge zu
'           verwendeten zuletzt geladenen Kalibrierungen vornehmen, die automatische Auswahl der aktuellsten
'           oder die Berücksichtigung der Kalibrierdaten unterbinden.

#End Region

Imports NivDatenLib

''' <summary>
''' Lists the rod pairs from Lattenpaare, one row each, with each rod's number, calibration mode and
''' chosen calibration date, and lets the user change these settings. On Load, KalsToView rebuilds
''' the whole list and calls KalToViewItem once per pair. cmdChange_Click opens frmEditAuswahlKal
''' for the selected pair, passing along the shared Kals collection, and rebuilds the list after OK.
''' The two menu handlers set every rod of every pair to no calibration or to automatic, then
''' rebuild. Kals and Lattenpaare must be assigned before the form loads, because KalsToView reads
''' Lattenpaare immediately.
''' </summary>
Public Class frmEditAuswahlKals

    ''' <summary>
    ''' Header texts of the seven columns, in the same order as the subitems that KalToViewItem
    ''' appends.
    ''' </summary>
    Private Const SP_KEY As String = "Lattenpaar"
    Private Const SP_NR1 As String = "Latte1"
    Private Const SP_FEST1 As String = "Festlegung1"
    Private Const SP_DATUM1 As String = "Datum1"
    Private Const SP_NR2 As String = "Latte2"
    Private Const SP_FEST2 As String = "Festlegung2"
    Private Const SP_DATUM2 As String = "Datum2"


#Region " Eigenschaften "

    ''' <summary>
    ''' Passed unchanged to frmEditAuswahlKal; this form does not read it itself.
    ''' </summary>
    Private mKals As clsKalsLatten
    Public Property Kals() As clsKalsLatten
        Get
            Return mKals
        End Get
        Set(ByVal value As clsKalsLatten)
            mKals = value
        End Set
    End Property

    ''' <summary>
    ''' Values are clsZWIRNKalPaar; rows are added in the list's index order, so a row index is also
    ''' the index into this list.
    ''' </summary>
    Private mLattenpaare As SortedList
    Public Property Lattenpaare() As SortedList
        Get
            Return mLattenpaare
        End Get
        Set(ByVal value As SortedList)
            mLattenpaare = value
        End Set
    End Property

    ''' <summary>
    ''' Set to the first pair after each refill of the list.
    ''' </summary>
    Private mAktPaar As clsZWIRNKalPaar

#End Region

#Region " Members "

    ' Kalibrierdaten in die Liste eintragen
    '-------------------------------------------
    Private Sub KalsToView()

        Dim vPaare As SortedList = mLattenpaare
        Dim vPaar As clsZWIRNKalPaar
        Dim vCount As Long
        Dim vItem As ListViewItem
        Dim vBreit As Integer

        ' Clear removes both items and columns, so the columns are added again on every call
        ' rather than piling up.
        viewKals.Clear()

        viewKals.View = View.Details
        ' The width is split evenly over seven columns; e.g. a list 500 pixels wide gives 500 / 7
        ' = 71.4, stored as 71.
        vBreit = viewKals.Width / 7
        viewKals.GridLines = True
        viewKals.AllowColumnReorder = True
        viewKals.FullRowSelect = True

        viewKals.Columns.Add(SP_KEY, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_NR1, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_FEST1, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_DATUM1, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_NR2, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_FEST2, vBreit, HorizontalAlignment.Left)
        viewKals.Columns.Add(SP_DATUM2, vBreit, HorizontalAlignment.Left)

        If vPaare.Count > 0 Then

            For vCount = 0 To vPaare.Count - 1
                vPaar = vPaare.GetByIndex(vCount)
                ' The pair key fills the first column; the other six columns come from the
                ' subitems added by KalToViewItem.
                vItem = New ListViewItem(vPaar.Key)

                KalToViewItem(vPaar, vItem)

                viewKals.Items.Add(vItem)
            Next vCount
            mAktPaar = vPaare.GetByIndex(0)
        End If

    End Sub

    ''' <summary>
    ''' For each rod, three cells: its number, the mode text, and then "Auto", the calibration date,
    ''' or "entfällt". Any mode other than Automatisch or Manuell is shown as "Keine". Example:
    ''' Latte1 Manuell shows "Manuell" and the date of its KalLatte.
    ''' </summary>
    Private Sub KalToViewItem(ByVal rPaar As clsZWIRNKalPaar, ByVal Item As ListViewItem)

        Item.SubItems.Add(rPaar.Latte1.NrLatte)
        Dim vText As String
        If rPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            vText = "Auto"
        ElseIf rPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            vText = "Manuell"
        Else
            vText = "Keine"
        End If
        Item.SubItems.Add(vText)
        If rPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            vText = "Auto"
        ElseIf rPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            ' In manual mode the date of the chosen calibration KalLatte is shown, so KalLatte
            ' must be set whenever KalUse is Manuell.
            vText = rPaar.Latte1.KalLatte.Datum
        Else
            vText = "entfällt"
        End If

        Item.SubItems.Add(vText)

        ' The second rod is shown the same way as the first, in columns five to seven.
        Item.SubItems.Add(rPaar.Latte2.NrLatte)

        If rPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            vText = "Auto"
        ElseIf rPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            vText = "Manuell"
        Else
            vText = "Keine"
        End If
        Item.SubItems.Add(vText)
        If rPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch Then
            vText = "Auto"
        ElseIf rPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Manuell Then
            vText = rPaar.Latte2.KalLatte.Datum
        Else
            vText = "entfällt"
        End If
        Item.SubItems.Add(vText)


    End Sub

#End Region


#Region " Eventmethoden "

    Private Sub frmEditAuswahlKals_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KalsToView()

    End Sub

    Private Sub cmdChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChange.Click

        Dim vView As ListView = viewKals
        Dim frm As frmEditAuswahlKal
        Dim vSelect As ListView.SelectedIndexCollection
        Dim vIndex As Integer
        Dim vPaar As clsZWIRNKalPaar

        If vView.Items.Count > 0 Then
            vSelect = vView.SelectedIndices
            If vSelect.Count > 0 Then
                ' Only the first selected row is used; it maps straight to mLattenpaare because
                ' rows and list share the same order.
                vIndex = vSelect.Item(0)
                vPaar = mLattenpaare.GetByIndex(vIndex)
                frm = New frmEditAuswahlKal
                frm.Lattenpaar = vPaar
                frm.Kals = mKals
                ' On any result other than OK, the list is not rebuilt.
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    KalsToView()
                End If
                frm.Dispose()
            Else
                MsgBox("Erst Lattenpaar auswählen")
            End If
        Else
            MsgBox("Es stehen keine Lattenpaare zur Auswahl")
        End If

    End Sub

    Private Sub menKalNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menKalNo.Click

        Dim vCount As Integer
        Dim vPaar As clsZWIRNKalPaar

        ' With no pairs the loop does nothing, and KalsToView only redraws the empty list.
        For vCount = 0 To mLattenpaare.Count - 1
            vPaar = mLattenpaare.GetByIndex(vCount)
            ' The pairs are changed before OK or Cancel is pressed.
            vPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Keine
            vPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Keine

        Next vCount

        KalsToView()

    End Sub

    Private Sub menKalAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menKalAuto.Click

        Dim vCount As Integer
        Dim vPaar As clsZWIRNKalPaar

        ' Every rod of every pair is set to automatic, overwriting any manual choices already
        ' made.
        For vCount = 0 To mLattenpaare.Count - 1
            vPaar = mLattenpaare.GetByIndex(vCount)
            vPaar.Latte1.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch
            vPaar.Latte2.KalUse = clsZWIRNKalLatte.enuKalUse.Automatisch

        Next vCount

        KalsToView()
    End Sub


#End Region

End Class
