Imports FB712EngToolsLib
Imports NivDatenLib


Public Class FrmViewZWIRNGrafik
    Inherits FB712EngToolsLib.FrmViewVermGrafik
    ''' <summary>
    ''' Bit flags kept in mViewsZWIRN; they switch the run lines (bit 0) and the line-number labels
    ''' (bit 1) on and off.
    ''' </summary>
    Private Const VIEWZWIRN_STRECKEN As Integer = 2 ^ 0
    Private Const VIEWZWIRN_LINIENNR As Integer = 2 ^ 1
    ''' <summary>
    ''' Bit flags for the temporary highlights kept in the base's mViewsTemp. Their values overlap
    ''' the VIEWZWIRN flags (both families start at 2^0), so each family must be tested only against
    ''' its own field.
    ''' </summary>
    Private Const VIEWLAGETEMP_AKTPUNKT As Integer = 2 ^ 0
    Private Const VIEWLAGETEMP_AKTSTRECKE As Integer = 2 ^ 1
    Private Const VIEWLAGETEMP_AKTLINIE As Integer = 2 ^ 2
    Private Const CONMENU_VIEW_STRECKEN As String = "Strecken"
    Private Const CONMENU_VIEW_STRECKENINFO As String = "Streckeninformation"
    Private Const CONMENU_VIEW_LINIENNR As String = "Liniennummern anzeigen"
    Private Const CONMENU_SEARCH_LINIE As String = "Linie suchen"

    Private menViewStreckeninfo = New ToolStripMenuItem(CONMENU_VIEW_STRECKENINFO,
    Nothing, New EventHandler(AddressOf MenViewStreckenInfo_Click))
    Private menViewLinienNr = New ToolStripMenuItem(CONMENU_VIEW_LINIENNR,
   Nothing, New EventHandler(AddressOf MenViewLinienNr_Click))
    Private menViewStrecken = New ToolStripMenuItem(CONMENU_VIEW_STRECKEN,
    Nothing, New EventHandler(AddressOf MenViewStrecken_Click))
    Private menSearchLinie = New ToolStripMenuItem(CONMENU_SEARCH_LINIE,
    Nothing, New EventHandler(AddressOf Me.MenSearchLinie_Click))

    ''' <summary>
    ''' Persistent view bits of this form, toggled through the context menu and tested with And in
    ''' DrawDaten.
    ''' </summary>
    Private mViewsZWIRN As Long
    ''' <summary>
    ''' The next three references are filled from the connected project in MakeAfterConnectPrj. When
    ''' mHRStrecken is set, drawing, picking and searching use it; otherwise they fall back to
    ''' mStreckenAll.
    ''' </summary>
    Private mHRStrecken As NivDatenLib.clsZWIRNHRStrecken = Nothing
    Private mStreckenAll As NivDatenLib.clsZWIRNStrecken = Nothing
    Private mPunkte As NivDatenLib.clsZWIRNPunktdaten = Nothing

    ''' <summary>
    ''' Line number last entered in SearchLinie. DrawLageAktLinie uses it to repeat the highlight on
    ''' every redraw.
    ''' </summary>
    Private mAktNrLinie As String = ""
    'form data

    Public ReadOnly Property Strecken() As NivDatenLib.clsZWIRNHRStrecken
        Get
            Strecken = mHRStrecken
        End Get
    End Property

    Public ReadOnly Property Punkte() As NivDatenLib.clsZWIRNPunktdaten
        Get
            Punkte = mPunkte
        End Get
    End Property

    ''' <summary>
    ''' Runs the base connection first, then narrows Prj to ClsZWIRNDoc by assignment and caches its
    ''' points and runs. WithData is set last, after the collections are in place.
    ''' </summary>
    Public Overrides Sub MakeAfterConnectPrj()
        Dim pPrj As ClsZWIRNDoc
        MyBase.MakeAfterConnectPrj()
        pPrj = Prj
        mPunkte = pPrj.Punktdaten
        mHRStrecken = pPrj.HRStrecken
        mStreckenAll = pPrj.AllStrecken
        Me.WithData = True
    End Sub

    ''' <summary>
    ''' Maps world coordinates to drawing coordinates: Y scaled by MassY becomes the horizontal
    ''' axis, and X scaled by MassX and negated becomes the vertical axis. For example, a point with
    ''' YM=200, XM=300 and both scales 0.5 is drawn at (100, -150). A run with a missing end point
    ''' is skipped.
    ''' </summary>
    Private Sub DrawStrecke(ByRef graph As System.Drawing.Graphics, ByVal pStrecke As NivDatenLib.clsZWIRNStrecke,
                            ByRef pPen As System.Drawing.Pen, ByRef opt As clsOptGrafik)
        Dim y1, x1, y2, x2 As Single
        Dim pPunktA, pPunktZ As NivDatenLib.clsZWIRNPunkt
        pPunktA = pStrecke.PunktA
        pPunktZ = pStrecke.PunktE
        If Not pPunktA Is Nothing And Not pPunktZ Is Nothing Then
            y1 = CType(pPunktA.YM, Single)
            y2 = CType(pPunktZ.YM, Single)
            y1 = y1 * opt.MassY
            y2 = y2 * opt.MassY
            x1 = -pPunktA.XM * opt.MassX
            x2 = -pPunktZ.XM * opt.MassX
            graph.DrawLine(pPen, y1, x1, y2, x2)
        End If
    End Sub

    ''' <summary>
    ''' Places the run's LinieS text at the midpoint of its two drawn end points, using the same
    ''' mapping as DrawStrecke. The font and format are created per call and disposed at the end,
    ''' even when nothing is drawn.
    ''' </summary>
    Private Sub DrawLinienNr(ByRef graph As System.Drawing.Graphics, ByVal pStrecke As NivDatenLib.clsZWIRNStrecke, ByRef opt As clsOptGrafik)
        Dim x0, y0, x1, y1 As Single
        Dim y2, x2 As Single
        Dim myfStr As New System.Drawing.StringFormat
        Dim myFont As New Font("Arial", 7.0)
        Dim pPunktA, pPunktZ As NivDatenLib.clsZWIRNPunkt

        pPunktA = pStrecke.PunktA
        pPunktZ = pStrecke.PunktE
        If Not pPunktA Is Nothing And Not pPunktZ Is Nothing Then
            y0 = pPunktA.YM
            y1 = pPunktZ.YM
            y0 = y0 * opt.MassY
            y1 = y1 * opt.MassY
            x0 = -pPunktA.XM * opt.MassX
            x1 = -pPunktZ.XM * opt.MassX
            y2 = (y0 + y1) / 2
            x2 = (x0 + x1) / 2
            graph.DrawString(pStrecke.LinieS, myFont, Brushes.Red, y2, x2, myfStr)
        End If
        myFont.Dispose()
        myfStr.Dispose()
    End Sub

    ''' <summary>
    ''' Drawing hook of the base: the points (with their keys while view bit VIEW_PKZ of menViewPKZ is
    ''' on), the runs, the line numbers and the highlights asked for in mViewsTemp.
    ''' </summary>
    Public Overrides Sub DrawDaten(ByVal g As Graphics, ByVal opt As clsOptGrafik)
        ' Prefers the forward runs of the HR collection when it exists; otherwise all runs are
        ' drawn.
        Dim pStrecken As NivDatenLib.clsZWIRNStrecken = mStreckenAll
        If Not mHRStrecken Is Nothing Then pStrecken = mHRStrecken.GetStreckenHin()
        If Not pStrecken Is Nothing Then
            If mViewsZWIRN And VIEWZWIRN_STRECKEN Then DrawStrecken(pStrecken, g, Pens.Blue, opt)
            If mViewsZWIRN And VIEWZWIRN_LINIENNR Then
                For i As Integer = 0 To pStrecken.Count - 1
                    DrawLinienNr(g, pStrecken(i), opt)
                Next
            End If
        End If
        ' Points are drawn after the runs so their symbols cover the line ends. The highlights
        ' come last so they sit on top of everything.
        If Not mPunkte Is Nothing Then
            Dim myFont As New Font("Arial", 7.0)
            For Each p As NivDatenLib.clsZWIRNPunkt In mPunkte.GetPunkte()
                DrawSignatur2(g, p.YM, p.XM, Brushes.White, PenBlack, opt)
                ' Splits the key after its tenth character, so "12345678901" is labelled
                ' "1234567890/1", offset 5 drawing units right and down from the symbol.
                If IsView(VIEW_PKZ) Then g.DrawString(Mid(p.PKZ, 1, 10) & "/" & Mid(p.PKZ, 11, 1), myFont, Brushes.Black, CSng(p.YM * opt.MassY + 5), CSng(-p.XM * opt.MassX + 5))
            Next
            ' The current-point highlight is tested only when point data exists, because
            ' DrawLageAktPunkt reads mPunkte without a check.
            If mViewsTemp And VIEWLAGETEMP_AKTPUNKT Then DrawLageAktPunkt(g, opt)
        End If
        If mViewsTemp And VIEWLAGETEMP_AKTSTRECKE Then DrawLageAktStrecke(g, opt)
        If mViewsTemp And VIEWLAGETEMP_AKTLINIE Then DrawLageAktLinie(g, opt)
    End Sub

    ''' <summary>
    ''' Requests of the info dialogs: the point of the point dialog becomes the current point.
    ''' </summary>
    Public Overrides Sub OnViewGrafikEvent(ByVal sender As Object, ByVal msg As Integer)
        ' The dialog's point is stored as the current point before the message is handled, so
        ' message 5 in UpdateByMsg centres on it.
        If TypeOf sender Is NivDatenLib.frmViewLINIVPunkt Then mPunkte.AktPunkt = CType(sender, NivDatenLib.frmViewLINIVPunkt).PunktInfo
        UpdateByMsg(msg)
    End Sub

    ''' <summary>
    ''' Returns the number of points and their extent. An axis with zero extent is widened by 100 on
    ''' each side. With no points, both axes become -100..100; a single point at Y=500 gives
    ''' 400..600. This keeps the extent from ever being zero.
    ''' </summary>
    Public Overrides Function GetMinMaxYX(ByRef minY As Double, ByRef minX As Double,
                                           ByRef maxY As Double, ByRef maxX As Double) As Integer
        Dim AnzPoints As Integer = 0
        minY = 0
        maxY = 0
        minX = 0
        maxX = 0
        If Not mPunkte Is Nothing AndAlso mPunkte.Count > 0 Then
            mPunkte.GetMinMaxYX(minY, minX, maxY, maxX)
            AnzPoints = mPunkte.Count
        End If
        If maxY - minY = 0 Then
            minY = minY - 100
            maxY = maxY + 100
        End If
        If maxX - minX = 0 Then
            minX = minX - 100
            maxX = maxX + 100
        End If
        GetMinMaxYX = AnzPoints
    End Function

    ''' <summary>
    ''' Any error, for example from missing point data, jumps to L0 and ends silently. The dialog is
    ''' modal, and its ViewGrafikEvent lets it recentre this view while it is open.
    ''' </summary>
    Public Overrides Sub ShowPunktinfo()
        Dim myPunkt As NivDatenLib.clsZWIRNPunkt
        On Error GoTo L0
        myPunkt = GetNearestPunkt()
        If Not myPunkt Is Nothing Then
            Dim myFrm As New NivDatenLib.frmViewLINIVPunkt
            myFrm.PunktInfo = myPunkt
            AddHandler myFrm.ViewGrafikEvent, AddressOf OnViewGrafikEvent
            myFrm.ShowDialog()
            myFrm.Dispose()
        Else
            MsgBox("Keinen Punkt innerhalb Suchradius von 10 Pixel gefunden")
        End If
L0:
    End Sub

    ''' <summary>
    ''' Converts the mouse position back to world coordinates by adding the origin offset and
    ''' dividing by the scales, the inverse of DrawStrecke's mapping. The 10-pixel search radius is
    ''' turned into world units using MassY only; with MassY 0.5 the radius is 20.
    ''' </summary>
    Public Overridable Function GetNearestPunkt()
        Dim X, Y, yUr, xUr As Double
        Dim distMin As Double

        yUr = OptView.YUr
        xUr = OptView.XUr
        Y = yUr + Y0Maus
        X = xUr + X0Maus
        Y = Y / OptView.MassY
        X = -X / OptView.MassX
        distMin = 10 / OptView.MassY
        GetNearestPunkt = mPunkte.GetNearestPunkt(Y, X, distMin)
    End Function

    Public Overrides Sub MarkerPunktByPKZ(ByVal PKZ As String, ByVal rOpt As clsOptGrafik)
        Dim pPunkt As NivDatenLib.clsZWIRNPunkt
        ' Separators are removed before the lookup. A 10-character result such as "1234-567890" →
        ' "1234567890" is searched by key only; any other length, e.g. "1234567890/1" →
        ' "12345678901", is looked up as the full key.
        PKZ = PKZ.Replace("-", "")
        PKZ = PKZ.Replace("/", "")
        If PKZ.Length = 10 Then
            pPunkt = mPunkte.GetByPKZOnly(PKZ)
        Else
            pPunkt = mPunkte.Item(PKZ)
        End If
        If (pPunkt Is Nothing) Then
            MsgBox("Punkt " & PKZ & " nicht gefunden")
            Exit Sub
        End If
        ' On success the point becomes current, the view is centred on it and its highlight bit is
        ' set before the redraw.
        mPunkte.AktPunkt = pPunkt
        ChangeUrsprungByMiddle(pPunkt.YM, pPunkt.XM)
        mViewsTemp = mViewsTemp Or VIEWLAGETEMP_AKTPUNKT
        Call AktView()
    End Sub

    ''' <summary>
    ''' Message 3 centres on the current HR run and message 5 on the current point; every other
    ''' message is ignored. Case 3 does nothing without HR runs or when GetMittelpunkt returns
    ''' False.
    ''' </summary>
    Public Sub UpdateByMsg(ByVal msg As Integer)
        Dim x, y As Double
        Select Case msg
            Case 3
                If Not mHRStrecken Is Nothing AndAlso Not mHRStrecken.AktStrecke Is Nothing Then
                    If mHRStrecken.AktStrecke.Hin.GetMittelpunkt(x, y) Then
                        ChangeUrsprungByMiddle(x, y)
                        mViewsTemp = mViewsTemp Or VIEWLAGETEMP_AKTSTRECKE
                        Call AktView()
                    End If
                End If
            Case 5
                If Not mPunkte.AktPunkt Is Nothing Then
                    ChangeUrsprungByMiddle(mPunkte.AktPunkt.YM, mPunkte.AktPunkt.XM)
                    mViewsTemp = mViewsTemp Or VIEWLAGETEMP_AKTPUNKT
                    Call AktView()
                End If
        End Select
    End Sub

    Public Sub DrawLageAktPunkt(ByVal rGraph As Graphics, ByVal rOpt As clsOptGrafik)
        Dim PKPunkt As Object
        Dim ipX, ipY As Single
        PKPunkt = mPunkte.AktPunkt
        If Not PKPunkt Is Nothing Then
            ipY = PKPunkt.YM
            ipX = PKPunkt.XM
            DrawSignatur2(rGraph, ipY, ipX, Brushes.GreenYellow, PenBlack, rOpt)
        End If
    End Sub
    ''' <summary>
    ''' Draws every run of the given collection with one pen. It is used for the normal display and,
    ''' with a highlight pen, for a whole line.
    ''' </summary>
    Public Sub DrawStrecken(rStrecken As clsZWIRNStrecken, ByVal rGraph As Graphics, ByVal rPen As System.Drawing.Pen,
                                         ByVal rOpt As clsOptGrafik)
        Dim i As Integer
        Dim pStrecke As NivDatenLib.clsZWIRNStrecke
        For i = 0 To rStrecken.Count - 1
            pStrecke = rStrecken.Item(i)
            DrawStrecke(rGraph, pStrecke, rPen, rOpt)
        Next
    End Sub

    ''' <summary>
    ''' Highlights the forward part of the current HR run or, without HR runs, the current run of
    ''' all runs. It returns False when there is no current run.
    ''' </summary>
    Public Function DrawLageAktStrecke(ByVal rGraph As Graphics, ByVal rOpt As clsOptGrafik) As Boolean
        Dim pStrecke As NivDatenLib.clsZWIRNStrecke = Nothing
        Dim pStreckeHR As NivDatenLib.clsZWIRNHRStrecke
        If Not mHRStrecken Is Nothing Then
            pStreckeHR = mHRStrecken.AktStrecke
            If (pStreckeHR Is Nothing) Then
                Return False
            End If
            pStrecke = pStreckeHR.Hin
        Else
            pStrecke = mStreckenAll.AktStrecke
            If (pStrecke Is Nothing) Then
                Return False
            End If
        End If
        DrawStrecke(rGraph, pStrecke, Pens.GreenYellow, rOpt)
        Return True
    End Function

    ''' <summary>
    ''' Highlights all runs carrying mAktNrLinie, following the same HR-or-all choice as DrawDaten.
    ''' It returns False when no run has that number.
    ''' </summary>
    Public Function DrawLageAktLinie(ByVal rGraph As Graphics, ByVal rOpt As clsOptGrafik) As Boolean
        Dim pStreckenHin As NivDatenLib.clsZWIRNStrecken = Nothing
        If Not mHRStrecken Is Nothing Then
            Dim pHRStrecken As clsZWIRNHRStrecken = mHRStrecken.GetStreckenByNrLinie(mAktNrLinie)
            If (pHRStrecken Is Nothing) Then
                Return False
            End If
            pStreckenHin = pHRStrecken.GetStreckenHin()
        Else
            pStreckenHin = mStreckenAll.GetStreckenByNrLinie(mAktNrLinie)
            If (pStreckenHin Is Nothing) Then
                Return False
            End If
        End If
        DrawStrecken(pStreckenHin, rGraph, Pens.GreenYellow, rOpt)
        Return True
    End Function

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Initial state: point keys and runs shown, line numbers hidden. The check marks are set
        ' to match the view bits.
        Call SetView(VIEW_PKZ, True)
        Call SetMyView(mViewsZWIRN, VIEWZWIRN_STRECKEN, True)
        ' Appended to the end of the menu, so the existing entries at indices 3 and 4, used below
        ' as submenus, keep their positions.
        ConMen1.Items.Add(menSearchLinie)
        Dim pm As ToolStripMenuItem = CType(ConMen1.Items(3), ToolStripMenuItem)
        menViewPKZ.Checked = True
        pm.DropDownItems.Add(menViewStrecken)
        pm.DropDownItems.Add(menViewLinienNr)
        pm = CType(ConMen1.Items(4), ToolStripMenuItem)
        pm.DropDownItems.Add(menViewStreckeninfo)
        menViewStrecken.checked = True
        menViewLinienNr.Checked = False
    End Sub

    ''' <summary>
    ''' The kind of info dialog follows which run collection the project provided.
    ''' </summary>
    Private Sub MenViewStreckenInfo_Click(sender As Object, e As EventArgs)
        If Not mHRStrecken Is Nothing Then
            Call ShowHRStreckeninfo()
        Else
            Call ShowStreckeninfo()
        End If
    End Sub

    ''' <summary>
    ''' Errors end the method silently at L0. The picked run becomes current before the dialog
    ''' opens, so message 3 from the dialog centres on it.
    ''' </summary>
    Public Sub ShowHRStreckeninfo()
        Dim myStrecke As NivDatenLib.clsZWIRNHRStrecke
        On Error GoTo L0
        myStrecke = Nothing
        myStrecke = GetNearestHRStreckeByMPos()
        If Not myStrecke Is Nothing Then
            mHRStrecken.AktStrecke = myStrecke
            Dim myFrm As New NivDatenLib.frmViewZWIRNHRStrecke
            myFrm.Strecke = myStrecke
            AddHandler myFrm.ViewGrafikEvent, AddressOf OnViewGrafikEvent
            myFrm.ShowDialog()
            myFrm.Dispose()
        Else
            MsgBox("Keine Strecke im Radius von 10 Pixel gefunden")
        End If
L0:
    End Sub

    ''' <summary>
    ''' The nearest run is expanded to all runs sharing its start and end points. The first of these
    ''' becomes current and all of them are shown.
    ''' </summary>
    Public Sub ShowStreckeninfo()
        Dim myStrecken As NivDatenLib.clsZWIRNStrecken
        On Error GoTo L0
        myStrecken = Nothing
        myStrecken = GetNearestStreckenByMPos()
        If Not myStrecken Is Nothing Then
            mStreckenAll.AktStrecke = myStrecken(0)
            Dim myFrm As New NivDatenLib.frmViewZWIRNStrecke
            myFrm.Strecken = myStrecken
            AddHandler myFrm.ViewGrafikEvent, AddressOf OnViewGrafikEvent
            myFrm.ShowDialog()
            myFrm.Dispose()
        Else
            MsgBox("Keine Strecke im Radius von 10 Pixel gefunden")
        End If
L0:
    End Sub

    ''' <summary>
    ''' Uses the same mouse-to-world conversion and 10-pixel radius as GetNearestPunkt. It returns
    ''' Nothing when there are no HR runs or none lie within the radius.
    ''' </summary>
    Public Function GetNearestHRStreckeByMPos() As NivDatenLib.clsZWIRNHRStrecke
        Dim pret As NivDatenLib.clsZWIRNHRStrecke = Nothing
        Dim dmin, ipX, ipY As Double
        Dim X, Y, yUr, xUr As Double
        dmin = 10 / OptView.MassY
        yUr = OptView.YUr
        xUr = OptView.XUr
        Y = yUr + Y0Maus
        X = xUr + X0Maus
        ipY = Y / OptView.MassY
        ipX = -X / OptView.MassX
        If Not mHRStrecken Is Nothing Then
            pret = mHRStrecken.FindNearestStrecke(ipY, ipX, dmin)
        End If
        GetNearestHRStreckeByMPos = pret
    End Function

    Public Function GetNearestStreckenByMPos() As NivDatenLib.clsZWIRNStrecken
        Dim pret As NivDatenLib.clsZWIRNStrecken = Nothing
        Dim Strecke As NivDatenLib.clsZWIRNStrecke = Nothing
        Dim dmin, ipX, ipY As Double
        Dim X, Y, yUr, xUr As Double

        dmin = 10 / OptView.MassY
        yUr = OptView.YUr
        xUr = OptView.XUr
        Y = yUr + Y0Maus
        X = xUr + X0Maus
        ipY = Y / OptView.MassY
        ipX = -X / OptView.MassX
        If Not mStreckenAll Is Nothing Then
            Strecke = mStreckenAll.FindNearestStrecke(ipY, ipX, dmin)
            If (Not Strecke Is Nothing) Then
                ' Collects every run with the same start point AP and end point EP as the nearest
                ' one.
                pret = mStreckenAll.GetStreckenByAPEP(Strecke.AP, Strecke.EP)
            End If
        End If
        GetNearestStreckenByMPos = pret
    End Function

    Private Sub MenViewStrecken_Click(sender As Object, e As EventArgs)
        ' ChangeMyView flips the bit in mViewsZWIRN, and its result becomes the check state so
        ' menu and view stay in step.
        menViewStrecken.Checked = Me.ChangeMyView(mViewsZWIRN, VIEWZWIRN_STRECKEN)
        AktView()
    End Sub

    Private Sub MenViewLinienNr_Click(sender As Object, e As EventArgs)
        menViewLinienNr.Checked = Me.ChangeMyView(mViewsZWIRN, VIEWZWIRN_LINIENNR)
        AktView()
    End Sub

    Private Sub MenSearchLinie_Click(sender As Object, e As EventArgs)
        Call SearchLinie()
    End Sub

    ''' <summary>
    ''' The dialog starts with the last number entered. On OK, the line highlight bit is set and the
    ''' number stored before centring, so the redraw triggered by MarkerLinieByNr already shows the
    ''' line.
    ''' </summary>
    Public Sub SearchLinie()
        Dim myFrm As New frmEditWert
        myFrm.Text = "Liniennummer angegeben"
        myFrm.Wert = mAktNrLinie
        If myFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mViewsTemp = mViewsTemp Or VIEWLAGETEMP_AKTLINIE
            mAktNrLinie = myFrm.Wert
            Me.MarkerLinieByNr(mAktNrLinie, OptView)
        End If
        myFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Centres the view on the midpoint of all runs with the given number, taken from the HR runs
    ''' when present. An unknown number only produces a message, and the view stays unchanged.
    ''' </summary>
    Public Sub MarkerLinieByNr(ByVal NrLinie As String, ByVal rOpt As clsOptGrafik)
        Dim y, x As Double
        If Not mHRStrecken Is Nothing Then
            Dim pStrecken As clsZWIRNHRStrecken = mHRStrecken.GetStreckenByNrLinie(NrLinie)
            If (pStrecken Is Nothing) Then
                MsgBox("Linie " & NrLinie & " nicht gefunden")
                Exit Sub
            End If
            pStrecken.GetMittelpunkt(y, x)
            ChangeUrsprungByMiddle(y, x)
            Call AktAllView()
        Else
            Dim pStrecken As clsZWIRNStrecken = mStreckenAll.GetStreckenByNrLinie(NrLinie)
            If (pStrecken Is Nothing) Then
                MsgBox("Linie " & NrLinie & " nicht gefunden")
                Exit Sub
            End If
            pStrecken.GetMittelpunkt(y, x)
            ChangeUrsprungByMiddle(y, x)
            Call AktAllView()
        End If
    End Sub

End Class
