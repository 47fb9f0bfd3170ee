' Shows a list of levelling sections in a list view, one row per section, with forward (H) and
' backward (R) height difference, two corrections and distance, plus the combined height
' difference and the distance in tens. The caller must set HRStrecken before the form loads; Load
' fills mSortStr in start-point order and HRStreckenToView turns that list into rows. A column
' header click rebuilds mSortStr from mHRStrecken with a key made for that column and queues a
' refill of the view. Clicking a row makes its section the current one in the collection, and two
' menu items raise the ZWIRN event with an id for the parent to act on.
Imports NivDatenLib
Imports FB712EngToolsLib.modFB712EngTools
Public Class frmViewLResult
    ''' <summary>
    ''' Equals the number of columns HRStreckenToView adds (fourteen, counting the hidden Key
    ''' column).
    ''' </summary>
    Private Const SP_ANZAHL As Integer = 14
    ''' <summary>
    ''' Header texts also serve as column keys, and viewStrecken_ColumnClick picks the sort by
    ''' matching the clicked header's text against these constants, so renaming one changes which
    ''' sort a click runs.
    ''' </summary>
    Private Const SP_KEY As String = "Key"
    Private Const SP_LFDNR As String = "Lfd.Nr."
    Private Const SP_AP As String = "von"
    Private Const SP_EP As String = "nach"
    Private Const SP_DHH As String = "Dh H [m]"
    Private Const SP_DHR As String = "Dh R [m]"
    Private Const SP_TKORRH As String = "TKorr H [m]"
    Private Const SP_TKORRR As String = "TKorr R [m]"
    Private Const SP_LMKORRH As String = "mLMKorr H [m]"
    Private Const SP_LMKORRR As String = "mLMKorr R [m]"
    Private Const SP_DHKORR As String = "Dh Korr [m]"
    Private Const SP_WEGH As String = "Weg H [m]"
    Private Const SP_WEGR As String = "Weg R [m]"
    Private Const SP_WEG As String = "Weg [10m]"

    ''' <summary>
    ''' Column widths in pixels; the Key column gets width 0, so it exists as column 0 but stays
    ''' hidden.
    ''' </summary>
    Private Const SPW_KEY As Integer = 0
    Private Const SPW_LFDNR As Integer = 70
    Private Const SPW_AP As Integer = 100
    Private Const SPW_EP As Integer = 100
    Private Const SPW_DHH As Integer = 90
    Private Const SPW_DHR As Integer = 90
    Private Const SPW_TKORRH As Integer = 90
    Private Const SPW_TKORRR As Integer = 90
    Private Const SPW_LMKORRH As Integer = 110
    Private Const SPW_LMKORRR As Integer = 110
    Private Const SPW_DHKORR As Integer = 100
    Private Const SPW_WEGH As Integer = 90
    Private Const SPW_WEGR As Integer = 90
    Private Const SPW_WEG As Integer = 80

    Private Const SP_MINWIDTH = 1120

    Private Const SP_ANZREST As Integer = 0

    ''' <summary>
    ''' Raised only through TellToParent; the handler receives this form and an argument whose Id
    ''' says which menu item was used.
    ''' </summary>
    Public Event ZWIRN As ZWIRNEventHandler
    ''' <summary>
    ''' Read by every SortBy method, so it must be set before Load runs, or the first loop fails.
    ''' </summary>
    Private mHRStrecken As clsZWIRNHRStrecken
    Private mAktHRStrecke As clsZWIRNHRStrecke
    Private mViewItem As ListViewItem
    Private mAktSpalte As Integer
    ''' <summary>
    ''' Shared between the SortBy methods, which refill it, and HRStreckenToView, which reads it in
    ''' key order. Each key ends in the section's five-digit collection index, so keys stay unique
    ''' even when the sort values repeat, and ties keep collection order.
    ''' </summary>
    Private mSortStr As New SortedList
    Public Property HRStrecken() As clsZWIRNHRStrecken
        Get
            Return mHRStrecken
        End Get
        Set(ByVal value As clsZWIRNHRStrecken)
            mHRStrecken = value

        End Set
    End Property
    ''' <summary>
    ''' Clear removes columns as well as items, so the columns are added again on every call, and
    ''' each sub-item must be added in the same order as these columns.
    ''' </summary>
    Private Sub HRStreckenToView(ByVal pStrecken As SortedList)
        With viewStrecken
            .Clear()
            .View = View.Details
            .GridLines = True
            .AllowColumnReorder = True
            .FullRowSelect = True
            .Columns.Add(SP_KEY, SP_KEY, SPW_KEY, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_LFDNR, SP_LFDNR, SPW_LFDNR, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_AP, SP_AP, SPW_AP, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_EP, SP_EP, SPW_EP, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_DHH, SP_DHH, SPW_DHH, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_TKORRH, SP_TKORRH, SPW_TKORRH, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_LMKORRH, SP_LMKORRH, SPW_LMKORRH, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_WEGH, SP_WEGH, SPW_WEGH, HorizontalAlignment.Right, -1)

            .Columns.Add(SP_DHR, SP_DHR, SPW_DHR, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_TKORRR, SP_TKORRR, SPW_TKORRR, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_LMKORRR, SP_LMKORRR, SPW_LMKORRR, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_WEGR, SP_WEGR, SPW_WEGR, HorizontalAlignment.Right, -1)

            .Columns.Add(SP_DHKORR, SP_DHKORR, SPW_DHKORR, HorizontalAlignment.Right, -1)
            .Columns.Add(SP_WEG, SP_WEG, SPW_WEG, HorizontalAlignment.Right, -1)


            Dim lc As Long
            If pStrecken.Count > 0 Then
                Dim lStrecke As clsZWIRNHRStrecke
                Dim litem As ListViewItem
                Dim ldhKorr As Double
                Dim lWeg10 As Integer
                ' Rows follow the order of the sorted list; lc is the position in that order, not
                ' the index in mHRStrecken.
                For lc = 0 To pStrecken.Count - 1
                    lStrecke = pStrecken.GetByIndex(lc)
                    litem = New ListViewItem(lc.ToString)
                    ' The running number is one-based, so the first row shows 1 while its hidden
                    ' key text is 0.
                    litem.SubItems.Add(Format2(lc + 1, "#####0"))
                    litem.SubItems.Add(lStrecke.AP)
                    litem.SubItems.Add(lStrecke.EP)
                    litem.SubItems.Add(Format2(lStrecke.Hin.Dh, "####0.00000"))
                    litem.SubItems.Add(Format2(lStrecke.Hin.Verb.Temp, "#0.0000000"))
                    litem.SubItems.Add(Format2(lStrecke.Hin.Verb.MittLatte12, "#0.0000000"))
                    litem.SubItems.Add(Format2(lStrecke.Hin.Weg, "###0"))
                    ' Without a backward run, four empty cells keep the later cells under the Dh
                    ' Korr and Weg columns.
                    If lStrecke.Rueck IsNot Nothing Then
                        litem.SubItems.Add(Format2(lStrecke.Rueck.Dh, "####0.00000"))
                        litem.SubItems.Add(Format2(lStrecke.Rueck.Verb.Temp, "#0.0000000"))
                        litem.SubItems.Add(Format2(lStrecke.Rueck.Verb.MittLatte12, "#0.0000000"))
                        litem.SubItems.Add(Format2(lStrecke.Rueck.Weg, "###0"))
                    Else
                        litem.SubItems.Add("")
                        litem.SubItems.Add("")
                        litem.SubItems.Add("")
                        litem.SubItems.Add("")
                    End If
                    ' Non-Trigo sections average forward and backward: (Hin.dhV - Rueck.dhV) / 2.
                    ' Example: 1.20010 and -1.19990 give (1.20010 + 1.19990) / 2 = 1.20000. Trigo
                    ' sections and sections without backward run use the forward value only.
                    If lStrecke.Genau <> cNivEnum.eStNivVerfahren.Trigo AndAlso lStrecke.Rueck IsNot Nothing Then
                        ldhKorr = (lStrecke.Hin.dhV - lStrecke.Rueck.dhV) / 2
                    Else
                        ldhKorr = lStrecke.Hin.dhV
                    End If
                    ' The division gives a Double and the assignment rounds it to Integer, halves
                    ' going to the even neighbour: 1234 gives 123, 125 gives 12, 135 gives 14.
                    lWeg10 = lStrecke.Weg / 10
                    litem.SubItems.Add(Format2(ldhKorr, "##0.00000"))
                    litem.SubItems.Add(Format2(lWeg10, "###0"))
                    ' The section is kept on the row so the Click handler gets it back without any
                    ' lookup.
                    litem.Tag = lStrecke
                    .Items.Add(litem)
                Next
            End If
            ' Shows the entry count, so an empty list gives "0 Strecken" and no rows.
            statAnzStrecken.Text = pStrecken.Count.ToString & " Strecken"
        End With
    End Sub

    Private Sub frmViewLResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Default order is by start point, then end point, then collection index.
        SortByAP()
        HRStreckenToView(mSortStr)
    End Sub

    Private Sub frmViewLResult_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        With Me
            viewStrecken.Left = 0
            viewStrecken.Top = 0
            ' The view fills the client area above the tool strip, whose top edge sets its height.
            viewStrecken.Height = ToolStrip1.Top
            viewStrecken.Width = .ClientSize.Width
            ChangeWidthColumns()
        End With
    End Sub
    Private Sub ChangeWidthColumns()
        Dim lDln As Integer
        With viewStrecken
            lDln = .Columns.Count - 5
        End With
    End Sub

    Private Sub viewStrecken_Click(sender As Object, e As EventArgs) Handles viewStrecken.Click
        Dim lItem As ListViewItem
        With viewStrecken
            ' Takes the first selected row, which with full-row select is the clicked one.
            lItem = .SelectedItems(0)
            mAktStrecke = lItem.Tag
            ' Stored in the collection too, so other code that reads the collection's current
            ' section sees this choice.
            mHRStrecken.AktStrecke = mAktStrecke
        End With
    End Sub
    Private mAktStrecke As clsZWIRNHRStrecke = Nothing
    Private Sub viewStrecken_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles viewStrecken.ColumnClick
        ' e.Column is the column index in creation order, so column reordering by the user does
        ' not change which header text is matched.
        mAktSpalte = e.Column
        With Me.viewStrecken
            Select Case .Columns(mAktSpalte).Text
                Case SP_AP
                    SortByAP()
                Case SP_EP
                    SortByEP()
                Case SP_DHH
                    SortByDHH()
                Case SP_DHR
                    SortByDHR()
                Case SP_TKORRH
                    SortByTKorrH()
                Case SP_TKORRR
                    SortByTKorrR()
                Case SP_LMKORRH
                    SortByLMKorrH()
                Case SP_LMKORRR
                    SortByLMKorrR()
                Case SP_DHKORR
                    SortByDhKorr()
                Case SP_WEGH
                    SortByWegH()
                Case SP_WEGR
                    SortByWegR()
                Case SP_WEG
                    SortByWeg()
                ' Key and Lfd.Nr. land here; the method returns before the refill, so the view
                ' keeps its order.
                Case Else
                    MsgBox("Sortierung wird für diese Spalte nicht unterstützt")
                    Return
            End Select
        End With
        ' Refilled once the header is done with the click: Mono's list view still uses the clicked
        ' column after this handler, and the refill removes it.
        BeginInvoke(New Action(Of SortedList)(AddressOf HRStreckenToView), mSortStr)
    End Sub
    Private Sub SortByAP()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken(lc)
            ' Keys are compared as strings, so point names sort by characters: "P10" comes before
            ' "P9". Example key for index 3: "A12_B7_00003".
            lKey = lStr.AP & "_" & lStr.EP & "_" & _
                Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    ''' <summary>
    ''' Same as SortByAP with end point first, so sections sharing an end point come together.
    ''' </summary>
    Private Sub SortByEP()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken(lc)
            lKey = lStr.EP & "_" & lStr.AP & "_" & _
                Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByDHH()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' Sorts by magnitude of the forward height difference in millimetres; the sign is
            ' dropped, so -0.5 and +0.5 share a place. The zero-padded fixed width makes string
            ' order follow numeric order, and differences below the key's resolution fall back to
            ' collection order.
            lKey = Format2(Math.Abs(lStr.Hin.Dh) * 1000, "00000000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByWegH()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' Forward distance with five digits; keys compare in numeric order while the value
            ' fits that width.
            lKey = Format2(Math.Abs(lStr.Hin.Weg), "00000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByWegR()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            If lStr.Rueck IsNot Nothing Then
                lKey = Format2(Math.Abs(lStr.Rueck.Weg), "00000") & "_" & _
                       Format2(lc, "00000")
            Else
                ' Sections without a backward run get an all-zero value part, so they sort first
                ' in collection order.
                lKey = "00000" & "_" & _
                       Format2(lc, "00000")
            End If
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByWeg()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' Uses the section's overall distance, the value whose tenth is shown in the Weg
            ' column.
            lKey = Format2(Math.Abs(lStr.Weg), "00000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByDhKorr()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        Dim ldhKorr As Double
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' Same choice between averaged and forward-only value as in HRStreckenToView, so this
            ' sort matches the Dh Korr column.
            If lStr.Genau <> cNivEnum.eStNivVerfahren.Trigo AndAlso lStr.Rueck IsNot Nothing Then
                ldhKorr = (lStr.Hin.dhV - lStr.Rueck.dhV) / 2
            Else
                ldhKorr = lStr.Hin.dhV
            End If
            ' Magnitude in millimetres as for SortByDHH; a combined value of -1.2 sorts like +1.2.
            lKey = Format2(Math.Abs(ldhKorr) * 1000, "00000000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByDHR()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            If lStr.Rueck IsNot Nothing Then
                lKey = Format2(Math.Abs(lStr.Rueck.Dh) * 1000, "00000000") & "_" & _
                     Format2(lc, "00000")
            Else
                ' All-zero value part puts sections without a backward run ahead of the rest.
                lKey = "00000000_" & Format2(lc, "00000")
            End If
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByTKorrH()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' The temperature correction is scaled by one million, so the key resolves 0.000001 m,
            ' while the column shows seven decimals; rows that differ only in the seventh decimal
            ' keep collection order.
            lKey = Format2(Math.Abs(lStr.Hin.Verb.Temp) * 1000000, "00000000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByTKorrR()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            If lStr.Rueck IsNot Nothing Then
                lKey = Format2(Math.Abs(lStr.Rueck.Verb.Temp) * 1000000, "00000000") & "_" & _
                       Format2(lc, "00000")
            Else
                ' Same placement rule as SortByDHR for sections without a backward run.
                lKey = "00000000_" & Format2(lc, "00000")
            End If
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByLMKorrH()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            ' Same scaling and padding as SortByTKorrH, applied to the forward rod-mean
            ' correction.
            lKey = Format2(Math.Abs(lStr.Hin.Verb.MittLatte12) * 1000000, "00000000") & "_" & _
                   Format2(lc, "00000")
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub
    Private Sub SortByLMKorrR()
        mSortStr.Clear()
        Dim lStr As clsZWIRNHRStrecke
        Dim lc As Integer
        Dim lKey As String
        For lc = 0 To mHRStrecken.Count - 1
            lStr = mHRStrecken.Item(lc)
            If lStr.Rueck IsNot Nothing Then
                ' Backward rod-mean correction, scaled as in SortByLMKorrH; sections without a
                ' backward run come first.
                lKey = Format2(Math.Abs(lStr.Rueck.Verb.MittLatte12) * 1000000, "00000000") & "_" & _
                       Format2(lc, "00000")
            Else
                lKey = "00000000_" & Format2(lc, "00000")
            End If
            mSortStr.Add(lKey, lStr)
        Next lc
    End Sub

    Private Sub menShowPunktlageA_Click(sender As Object, e As EventArgs) Handles menShowPunktlageA.Click
        ' The id is the only thing passed; what 6 and 7 do is decided by the event's handler.
        TellToParent(6)
    End Sub
    Private Sub menShowPunktlageE_Click(sender As Object, e As EventArgs) Handles menShowPunktlageE.Click
        TellToParent(7)
    End Sub

    Private Sub TellToParent(ByVal id As Long)
        ' ZWIRNEvent is the delegate field behind the ZWIRN event; it is Nothing while no handler
        ' is attached, so no arguments are built and nothing is raised then.
        If ZWIRNEvent IsNot Nothing Then
            Dim lArgs As New clsZWIRNEventArgs
            lArgs.Id = id
            RaiseEvent ZWIRN(Me, lArgs)
        End If
    End Sub


    Private Sub viewStrecken_Layout(sender As Object, e As LayoutEventArgs) Handles viewStrecken.Layout

    End Sub
End Class
