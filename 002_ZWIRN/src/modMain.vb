Imports System.IO
Imports NivDatenLib

''' <summary>
''' Start of the program and its globals: the program options and the staff calibrations.
''' </summary>
Public Module modMain
    Public gOptPrg As clsOptPrg
    Public gKalsLatten As clsKalsLatten

    Public Sub Main()
        Application.EnableVisualStyles()
        gOptPrg = New clsOptPrg(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ZWIRN", "ZWIRN.ini"))
        FB712EngToolsLib.modFB712EngTools.ShowErrCol(gOptPrg.LoadOptions())
        Application.Run(New frmMain)
    End Sub
End Module
