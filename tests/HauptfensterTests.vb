Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports NivDatenLib
Imports ZWIRN

''' <summary>
''' Tests that drive the main window through its menu items and handlers. Each test builds a fresh
''' example folder with Beispiel.NeuesVerfahren, which replaces the global gOptPrg, so no test
''' depends on options left behind by another.
''' </summary>
Public Class HauptfensterTests

    ''' <summary>
    ''' The start as Sub Main does it, with the example project opened through the menu's code and
    ''' evaluated, and the result list and the map open.
    ''' </summary>
    Private Shared Function Starten() As frmMain
        ' The project is saved in a new temporary folder. At the SetProjekt call it is opened
        ' again from its file, so the window works on a loaded project rather than on the object
        ' returned here.
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        ' The options file passed in is the one NeuesVerfahren just wrote. The checks of country
        ' code 9, three calibrations and the observer name depend on it being read here.
        Dim frm As frmMain = modMain.Starten(gOptPrg.FileOptionen)
        frm.Show()
        frm.SetProjekt(ClsZWIRNDoc.OpenProjekt(prj.FilePrj))
        ' Evaluation comes first, before the result list and the map open;
        ' StartMitVerfahrenUndFenstern expects exactly these two MDI children afterwards.
        frm.menStart.PerformClick()
        frm.menErgebnis.PerformClick()
        frm.menKarte.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub StartMitVerfahrenUndFenstern()
        Dim frm As frmMain = Starten()
        Assert.Equal(9, gOptPrg.FGKennLand)
        Assert.Equal(3, gKalsLatten.Count)
        Assert.Equal("Meier", gOptPrg.SchlTab.GetBeob(11))
        ' After evaluation the project's LV collection holds four entries; the result-list sorting
        ' test likewise reads four rows.
        Assert.Equal(4, frm.Prj.LV.Count)
        Assert.Equal(2, frm.MdiChildren.Length)
        ' Same, not Equal: the map draws the project's own HRStrecken collection, so changes to
        ' the project's lines show up on the map.
        Assert.Same(frm.Prj.HRStrecken, frm.FrmGrafik.Strecken)
        Assert.Equal(5, frm.FrmGrafik.Punkte.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub EreignisseErreichenKarteUndVerfahren()
        Dim frm As frmMain = Starten()
        Dim liste As frmViewLResult = frm.MdiChildren.OfType(Of frmViewLResult)().First()
        frm.Prj.LV.AktStrecke = frm.Prj.LV(0)
        liste.menShowPunktlageE.PerformClick()
        ' Clicking the item for the current line makes that line's point current in the project's
        ' point data.
        Assert.Equal("35240002000", frm.Prj.Punktdaten.AktPunkt.PKZ)
        Dim opt As FB712EngToolsLib.clsOptGrafik = frm.FrmGrafik.OptView
        ' The map is centred on the current point: the picture centre equals 3500800 * MassY - YUr
        ' horizontally and -5400300 * MassX - XUr vertically, so the vertical axis is flipped.
        Assert.Equal(frm.FrmGrafik.Controls("Pic").Width / 2, 3500800 * opt.MassY - opt.YUr, 3)
        Assert.Equal(frm.FrmGrafik.Controls("Pic").Height / 2, -5400300 * opt.MassX - opt.XUr, 3)

        ' The point dialog's request makes its point the current one.
        Dim dlg As New frmViewLINIVPunkt With {.PunktInfo = frm.Prj.Punktdaten("35240005000")}
        ' The dialog is the sender with event code 5; the map responds by making the dialog's
        ' PunktInfo its current point.
        frm.FrmGrafik.OnViewGrafikEvent(dlg, 5)
        Assert.Same(dlg.PunktInfo, frm.FrmGrafik.Punkte.AktPunkt)

        frm.menProjekt.PerformClick()
        Dim projekt As frmEditProjekt = frm.MdiChildren.OfType(Of frmEditProjekt)().First()
        ' Unchecking takes effect at once: the project drops its point data and the map its
        ' points, without any OK.
        projekt.chkWorkPunktdaten.Checked = False
        Assert.Null(frm.Prj.Punktdaten)
        Assert.Null(frm.FrmGrafik.Punkte)
        projekt.chkWorkPunktdaten.Checked = True
        Assert.Equal(5, frm.FrmGrafik.Punkte.Count)
        ' After re-checking, the lines point at objects of the reloaded collection (Same), not at
        ' the dropped ones.
        Assert.Same(frm.Prj.Punktdaten("35240001000"), frm.Prj.AllStrecken(0).PunktA)
        frm.Close()
    End Sub

    ''' <summary>
    ''' The program options as the main window opens them; OK checks the entries, saves them and
    ''' loads key table and calibrations.
    ''' </summary>
    <Fact>
    Public Sub ProgrammoptionenMitOKGespeichert()
        Dim ziel As String = Path.GetDirectoryName(Beispiel.NeuesVerfahren().FilePrj)
        gOptPrg = New clsOptPrg(Path.Combine(ziel, "neu", "ZWIRN.ini"))
        ' Cleared, so the count of three at the end proves that OK loaded the calibrations.
        gKalsLatten = Nothing
        Using frm As New frmEditPrg
            frm.Edit = True
            ' The fields are filled only once the modal dialog is showing; pressing OK there ends
            ' ShowDialog, so the test does not block.
            AddHandler frm.Shown, Sub()
                                      frm.txtDirProjekte.Text = ziel
                                      frm.txtFileSchlTab.Text = Path.Combine(ziel, "schltab.dat")
                                      frm.txtDirKals.Text = Path.Combine(ziel, "kal")
                                      frm.cbLaender.SelectedIndex = 0
                                      frm.cmdOK.PerformClick()
                                  End Sub
            frm.ShowDialog()
        End Using
        ' The options were saved to the file named in the new clsOptPrg, with the project folder
        ' entered above.
        Assert.Contains("PfadProjekt=" & ziel, File.ReadAllText(gOptPrg.FileOptionen))
        Assert.Equal(3, gKalsLatten.Count)
    End Sub

    ''' <summary>
    ''' A column click sorts the result list by that column; the list is refilled afterwards.
    ''' </summary>
    <Fact>
    Public Sub ErgebnislisteNachSpalteSortiert()
        Dim frm As frmMain = Starten()
        Dim liste As frmViewLResult = frm.MdiChildren.OfType(Of frmViewLResult)().First()
        ' OnColumnClick is protected, so it is invoked by reflection to raise ColumnClick as a
        ' header click would.
        Dim klick As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        klick.Invoke(liste.viewStrecken, {New ColumnClickEventArgs(4)})
        ' Lets pending messages run so the refilled rows are present before Items is read.
        Application.DoEvents()
        ' Items is a live view of the ListView, so the same collection is read again after the
        ' second sort.
        Dim zeilen As ListView.ListViewItemCollection = liste.viewStrecken.Items
        Assert.Equal("35240002000 35240004000", zeilen(0).SubItems(2).Text & " " & zeilen(0).SubItems(3).Text)
        Assert.Equal("35240004000 35240005000", zeilen(3).SubItems(2).Text & " " & zeilen(3).SubItems(3).Text)
        ' By the corrected difference: 0.30019, 1.23448, 1.735, 2.0 m.
        klick.Invoke(liste.viewStrecken, {New ColumnClickEventArgs(12)})
        Application.DoEvents()
        Assert.Equal("-0.30019 1.23448 1.73500 2.00000", String.Join(" ", zeilen.Cast(Of ListViewItem)().Select(Function(z) z.SubItems(12).Text)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' The wheel reaches the map through its form and zooms by one step about the mouse.
    ''' </summary>
    <Fact>
    Public Sub MausradZoomtUmDieMaus()
        Dim frm As frmMain = Starten()
        Dim karte As FB712EngToolsLib.FrmViewVermGrafik = frm.FrmGrafik
        ' The cursor is wherever it happens to be; any position works, because the test checks
        ' only that the point under it stays put.
        Dim m As Drawing.Point = karte.Controls("Pic").PointToClient(Cursor.Position)
        Dim opt As FB712EngToolsLib.clsOptGrafik = karte.OptView
        Dim mass As Double = opt.MassY
        ' Inverts the screen mapping checked in EreignisseErreichenKarteUndVerfahren; after a zoom
        ' about the mouse both quantities must be unchanged.
        Dim y As Double = (m.X + opt.YUr) / opt.MassY
        Dim x As Double = (m.Y + opt.XUr) / opt.MassX
        Dim rad As MethodInfo = GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Raised on the form, not on Pic; a delta of 120 is one wheel notch.
        rad.Invoke(karte, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120)})
        ' One notch scales by 1.25, e.g. a MassY of 0.01 becomes 0.0125.
        Assert.Equal(mass * 1.25, opt.MassY, 9)
        Assert.Equal(y, (m.X + opt.YUr) / opt.MassY, 6)
        Assert.Equal(x, (m.Y + opt.XUr) / opt.MassX, 6)
        frm.Close()
    End Sub
End Class
