Imports FB712EngToolsLib
Imports NivDatenLib

''' <summary>
''' Main window: an MDI frame whose menus reach the jobs of the program and that joins what its
''' windows report.
''' </summary>
Public Class frmMain
    Private mPrj As ClsZWIRNDoc
    Private mFrmProjekt As frmEditProjekt
    Private mFrmResult As frmViewLResult
    Private mFrmGrafik As FrmViewZWIRNGrafik

    Public ReadOnly Property Prj() As ClsZWIRNDoc
        Get
            Return mPrj
        End Get
    End Property

    Public ReadOnly Property FrmGrafik() As FrmViewZWIRNGrafik
        Get
            Return mFrmGrafik
        End Get
    End Property

    ''' <summary>
    ''' Makes the project the current one and reads its data.
    ''' </summary>
    Public Sub SetProjekt(ByVal prj As ClsZWIRNDoc)
        ' Every child window is closed before the new project is stored, so no open window keeps
        ' working on the previous project; errors from reading the new project's data are then
        ' shown through ShowErrCol.
        CloseProjekt()
        mPrj = prj
        Text = "ZWIRN - " & prj.PrjName
        ShowErrCol(mPrj.LoadDaten())
    End Sub

    Private Sub CloseProjekt()
        ' Each closed child is disposed, which is why the menu handlers below test IsDisposed and
        ' build a fresh window on the next request.
        For Each frm As Form In MdiChildren
            frm.Close()
        Next
        mPrj = Nothing
        Text = "ZWIRN"
    End Sub

    Private Function PrjOffen() As Boolean
        ' Callers leave at once when this returns False, so every project job below can rely on
        ' mPrj being set.
        If mPrj Is Nothing Then MsgBox("Kein Verfahren geöffnet")
        Return mPrj IsNot Nothing
    End Function

    Private Sub ShowChild(ByVal frm As Form)
        frm.MdiParent = Me
        frm.Show()
        frm.Activate()
    End Sub

    Private Sub menNeu_Click(sender As Object, e As EventArgs) Handles menNeu.Click
        FileDiaOpen.Filter = "ZWIRN-Dateien (*.zwr)|*.zwr|Alle Dateien (*.*)|*.*"
        FileDiaOpen.Title = "ZWIRN-Rohdaten auswählen"
        ' SetProjekt runs only when the dialog returns OK, so cancelling keeps the current project
        ' open.
        If FileDiaOpen.ShowDialog() = DialogResult.OK Then SetProjekt(ClsZWIRNDoc.NewProjekt(FileDiaOpen.FileName))
    End Sub

    Private Sub menOeffnen_Click(sender As Object, e As EventArgs) Handles menOeffnen.Click
        FileDiaOpen.Filter = "Verfahren (*.zwp)|*.zwp|Alle Dateien (*.*)|*.*"
        FileDiaOpen.Title = "Verfahren öffnen"
        ' The dialog starts in the project folder taken from the program options.
        FileDiaOpen.InitialDirectory = gOptPrg.PfadProjekt
        If FileDiaOpen.ShowDialog() = DialogResult.OK Then SetProjekt(ClsZWIRNDoc.OpenProjekt(FileDiaOpen.FileName))
    End Sub

    Private Sub menSchliessen_Click(sender As Object, e As EventArgs) Handles menSchliessen.Click
        CloseProjekt()
    End Sub

    Private Sub menBeenden_Click(sender As Object, e As EventArgs) Handles menBeenden.Click
        Close()
    End Sub

    Private Sub menOptionen_Click(sender As Object, e As EventArgs) Handles menOptionen.Click
        Using frm As New frmEditPrg
            frm.Edit = True
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub menProjekt_Click(sender As Object, e As EventArgs) Handles menProjekt.Click
        If Not PrjOffen() Then Exit Sub
        ' The settings window is built once and reused until it is closed; unlike the result list,
        ' it receives the handler as an assigned delegate, not through AddHandler.
        If mFrmProjekt Is Nothing OrElse mFrmProjekt.IsDisposed Then
            mFrmProjekt = New frmEditProjekt
            mFrmProjekt.Prj = mPrj
            mFrmProjekt.ZWIRNEvent = AddressOf OnZWIRNEvent
        End If
        ShowChild(mFrmProjekt)
    End Sub

    Private Sub menKals_Click(sender As Object, e As EventArgs) Handles menKals.Click
        If Not PrjOffen() Then Exit Sub
        ' WorkModus is tested as a bit set, so manual selection works only when its KalManuell bit
        ' is set.
        If (mPrj.WorkModus And ClsZWIRNDoc.Work.KalManuell) = 0 Then
            MsgBox("Die manuelle Kalibrierdatenauswahl ist in den Verfahrenseinstellungen nicht gewählt")
            Exit Sub
        End If
        Using frm As New frmEditAuswahlKals
            ' The dialog gets the rod pairs the project uses and the global calibrations that the
            ' program options loaded.
            frm.Lattenpaare = mPrj.LattenUsed
            frm.Kals = gKalsLatten
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Runs the evaluation; the result list and the map show its results.
    ''' </summary>
    Public Sub Auswerten()
        If Not PrjOffen() Then Exit Sub
        If mFrmProjekt IsNot Nothing AndAlso Not mFrmProjekt.IsDisposed Then mFrmProjekt.Close()
        ' The evaluation runs on the UI thread, so the wait cursor stays until it returns, and the
        ' cursor is reset before any errors are shown.
        Cursor = Cursors.WaitCursor
        Dim err As clsErrCol = mPrj.Auswerten()
        Cursor = Cursors.Default
        ShowErrCol(err)
        ' The result list takes its collection only when it is built, so it is closed here and
        ' rebuilt from the new results by ShowErgebnis; an open map is handed the project again.
        If mFrmResult IsNot Nothing AndAlso Not mFrmResult.IsDisposed Then mFrmResult.Close()
        If mFrmGrafik IsNot Nothing AndAlso Not mFrmGrafik.IsDisposed Then mFrmGrafik.Prj = mPrj
    End Sub

    Private Sub menStart_Click(sender As Object, e As EventArgs) Handles menStart.Click
        Auswerten()
    End Sub

    Private Sub menProtokoll_Click(sender As Object, e As EventArgs) Handles menProtokoll.Click
        If Not PrjOffen() Then Exit Sub
        Try
            ' The protocol path is wrapped in quotes so that a path with spaces reaches the editor
            ' as one argument; a failed start, such as an empty editor path, ends in the message.
            Process.Start(gOptPrg.FileEditor, """" & mPrj.FileProtokoll & """")
        Catch ex As Exception
            MsgBox("Protokoll kann nicht angezeigt werden: " & ex.Message)
        End Try
    End Sub

    Public Sub ShowErgebnis()
        If Not PrjOffen() Then Exit Sub
        ' LV stays Nothing until an evaluation has run.
        If mPrj.LV Is Nothing Then
            MsgBox("Erst die Auswertung starten")
            Exit Sub
        End If
        If mFrmResult Is Nothing OrElse mFrmResult.IsDisposed Then
            mFrmResult = New frmViewLResult
            ' The collection is set before ShowChild, because the result form sorts it as soon as
            ' it loads.
            mFrmResult.HRStrecken = mPrj.LV
            ' Through this handler the result list sends ids 6 and 7 back to OnZWIRNEvent.
            AddHandler mFrmResult.ZWIRN, AddressOf OnZWIRNEvent
        End If
        ShowChild(mFrmResult)
    End Sub

    Private Sub menErgebnis_Click(sender As Object, e As EventArgs) Handles menErgebnis.Click
        ShowErgebnis()
    End Sub

    Public Sub ShowKarte()
        If Not PrjOffen() Then Exit Sub
        If mFrmGrafik Is Nothing OrElse mFrmGrafik.IsDisposed Then
            mFrmGrafik = New FrmViewZWIRNGrafik
            ' ShowChild runs again below for a new map as well as for an existing one, so the map
            ' is activated either way.
            ShowChild(mFrmGrafik)
            mFrmGrafik.Prj = mPrj
        End If
        ShowChild(mFrmGrafik)
    End Sub

    Private Sub menKarte_Click(sender As Object, e As EventArgs) Handles menKarte.Click
        ShowKarte()
    End Sub

    ''' <summary>
    ''' Requests of the windows: 6 and 7 (result list) make the start or end point of the current
    ''' run the map's current point and centre the map on it; 8 and 9 (project settings) load or
    ''' drop the point data and connect the map anew.
    ''' </summary>
    Public Sub OnZWIRNEvent(ByVal sender As Object, ByVal e As clsZWIRNEventArgs)
        Select Case e.Id
            Case 6, 7
                ' AktStrecke is the section last clicked in the result list; with no section or no
                ' point data, the request does nothing.
                Dim hr As clsZWIRNHRStrecke = mPrj.LV.AktStrecke
                If hr Is Nothing OrElse mPrj.Punktdaten Is Nothing Then Exit Sub
                ' A point name not found in the point data yields Nothing and ends the request.
                Dim p As clsZWIRNPunkt = mPrj.Punktdaten(If(e.Id = 6, hr.AP, hr.EP))
                If p Is Nothing Then Exit Sub
                ' ShowKarte runs before mFrmGrafik is used, because the map may not be open yet.
                ShowKarte()
                mPrj.Punktdaten.AktPunkt = p
                mFrmGrafik.UpdateByMsg(5)
            Case 8, 9
                ' The point data are read again and any errors shown; the map is updated only
                ' while it is open.
                ShowErrCol(mPrj.LoadPunktdaten())
                If mFrmGrafik IsNot Nothing AndAlso Not mFrmGrafik.IsDisposed Then mFrmGrafik.Prj = mPrj
        End Select
    End Sub
End Class
