Imports System.IO
Imports ZWIRN

' The tests share the program's globals (gOptPrg, gKalsLatten), so they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The example set in a fresh folder, with program options that name its key table and
''' calibrations, and a new project made from its raw data file.
''' </summary>
Public Module Beispiel
    Public Function NeuesVerfahren(Optional ByVal workModus As Integer = ClsZWIRNDoc.Work.TestPrjKorr Or ClsZWIRNDoc.Work.TestPrjSP Or ClsZWIRNDoc.Work.Punktdaten) As ClsZWIRNDoc
        Dim ziel As String = Path.Combine(Path.GetTempPath(), "zwirn_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(ziel, "kal"))
        Dim quelle As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "beispiel")
        For Each f As String In Directory.GetFiles(quelle, "*", SearchOption.AllDirectories)
            File.Copy(f, Path.Combine(ziel, f.Substring(quelle.Length + 1)))
        Next
        gOptPrg = New clsOptPrg(Path.Combine(ziel, "ZWIRN.ini"))
        gOptPrg.PfadProjekt = ziel
        gOptPrg.PfadKals = Path.Combine(ziel, "kal")
        gOptPrg.FileSchltab = Path.Combine(ziel, "schltab.dat")
        gOptPrg.FGKennLand = 9
        Assert.Null(gOptPrg.SaveOptions())
        Dim prj As ClsZWIRNDoc = ClsZWIRNDoc.NewProjekt(Path.Combine(ziel, "beispiel.zwr"))
        prj.FilePunktdaten = Path.Combine(ziel, "punkte.p")
        prj.WorkModus = workModus
        prj.SaveProjekt()
        Return prj
    End Function
End Module
