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
        Application.Run(Starten(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ZWIRN", "ZWIRN.ini")))
    End Sub

    ''' <summary>
    ''' Loads the program options from the settings file and makes the main window.
    ''' </summary>
    Public Function Starten(ByVal fileOptionen As String) As frmMain
        gOptPrg = New clsOptPrg(fileOptionen)
        FB712EngToolsLib.modFB712EngTools.ShowErrCol(gOptPrg.LoadOptions())
        Return New frmMain
    End Function
End Module
