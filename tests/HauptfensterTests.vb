Imports NivDatenLib
Imports ZWIRN

Public Class HauptfensterTests

    ''' <summary>
    ''' The start as Sub Main does it, with the example project opened through the menu's code and
    ''' evaluated, and the result list and the map open.
    ''' </summary>
    Private Shared Function Starten() As frmMain
        Dim prj As ClsZWIRNDoc = Beispiel.NeuesVerfahren()
        Dim frm As frmMain = modMain.Starten(gOptPrg.FileOptionen)
        frm.Show()
        frm.SetProjekt(ClsZWIRNDoc.OpenProjekt(prj.FilePrj))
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
        Assert.Equal(4, frm.Prj.LV.Count)
        Assert.Equal(2, frm.MdiChildren.Length)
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
        Assert.Equal("35240002000", frm.Prj.Punktdaten.AktPunkt.PKZ)
        Dim opt As FB712EngToolsLib.clsOptGrafik = frm.FrmGrafik.OptView
        Assert.Equal(frm.FrmGrafik.Controls("Pic").Width / 2, 3500800 * opt.MassY - opt.YUr, 3)
        Assert.Equal(frm.FrmGrafik.Controls("Pic").Height / 2, -5400300 * opt.MassX - opt.XUr, 3)

        ' The point dialog's request makes its point the current one.
        Dim dlg As New frmViewLINIVPunkt With {.PunktInfo = frm.Prj.Punktdaten("35240005000")}
        frm.FrmGrafik.OnViewGrafikEvent(dlg, 5)
        Assert.Same(dlg.PunktInfo, frm.FrmGrafik.Punkte.AktPunkt)

        frm.menProjekt.PerformClick()
        Dim projekt As frmEditProjekt = frm.MdiChildren.OfType(Of frmEditProjekt)().First()
        projekt.chkWorkPunktdaten.Checked = False
        Assert.Null(frm.Prj.Punktdaten)
        Assert.Null(frm.FrmGrafik.Punkte)
        projekt.chkWorkPunktdaten.Checked = True
        Assert.Equal(5, frm.FrmGrafik.Punkte.Count)
        Assert.Same(frm.Prj.Punktdaten("35240001000"), frm.Prj.AllStrecken(0).PunktA)
        frm.Close()
    End Sub
End Class
