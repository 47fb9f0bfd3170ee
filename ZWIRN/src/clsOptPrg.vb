Imports System.Data.OleDb
Imports System.IO
Imports FB712EngToolsLib
Imports NivDatenLib

''' <summary>
''' Program options, kept as "Name=Wert" lines in the settings file FileOptionen. Loading them also
''' loads the key table into SchlTab and the calibrations into gKalsLatten.
''' </summary>
Public Class clsOptPrg
    Public Property FileOptionen As String
    Public Property PfadKals As String = ""
    Public Property PfadProjekt As String = ""
    Public Property FileSchltab As String = ""
    Public Property FileLiSchl As String = ""
    Public Property FileEditor As String = ""
    Public Property IsDHHN As Boolean
    Public Property UseSchlDB As Boolean
    Public Property FGKennLand As Integer
    Public Property Versionsprüfung As Boolean
    Public Property SchlTab As New clsNivSchlTab

    ''' <summary>
    ''' Name of the state whose error limits are used (second field of its info text).
    ''' </summary>
    Public ReadOnly Property FGLand() As String
        Get
            Dim info As String = New String(" "c, 255)
            Dim datum As Integer
            GetInfoLand(FGKennLand, info, datum)
            Dim felder As ArrayList = modFB712EngTools.TokensToArrayList2(info, ",")
            If felder.Count < 2 Then Return ""
            Return CStr(felder(1))
        End Get
    End Property

    Public Sub New(ByVal file As String)
        FileOptionen = file
    End Sub

    ''' <summary>
    ''' Reads the settings file when it exists, then the key table and the calibrations it names.
    ''' Returns Nothing, or what could not be read.
    ''' </summary>
    Public Function LoadOptions() As clsErrCol
        If File.Exists(FileOptionen) Then
            For Each zl As String In File.ReadAllLines(FileOptionen)
                Dim i As Integer = zl.IndexOf("="c)
                If i < 0 Then Continue For
                Dim wert As String = zl.Substring(i + 1)
                Select Case zl.Substring(0, i)
                    Case "PfadKals" : PfadKals = wert
                    Case "PfadProjekt" : PfadProjekt = wert
                    Case "FileSchltab" : FileSchltab = wert
                    Case "FileLiSchl" : FileLiSchl = wert
                    Case "FileEditor" : FileEditor = wert
                    Case "IsDHHN" : IsDHHN = CBool(wert)
                    Case "UseSchlDB" : UseSchlDB = CBool(wert)
                    Case "FGKennLand" : FGKennLand = CInt(wert)
                    Case "Versionsprüfung" : Versionsprüfung = CBool(wert)
                End Select
            Next
        End If
        Return LoadDaten()
    End Function

    Private Function LoadDaten() As clsErrCol
        Dim err As clsErrCol = Nothing
        SchlTab = New clsNivSchlTab
        gKalsLatten = Nothing
        If UseSchlDB Then
            Try
                Dim conn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileSchltab)
                conn.Open()
                err = SchlTab.ReadDB(conn)
                gKalsLatten = New clsKalsLatten
                If err Is Nothing Then err = gKalsLatten.ReadDB(conn)
            Catch ex As Exception
                err = New clsErrCol
                err.Name = "Schlüsseldatenbank nicht lesbar"
                err.AddString(ex.Message)
            End Try
            Return err
        End If
        If File.Exists(FileSchltab) Then err = SchlTab.ReadFile(FileSchltab)
        If PfadKals <> "" AndAlso Directory.Exists(PfadKals) Then
            gKalsLatten = New clsKalsLatten
            Dim errKal As clsErrCol = gKalsLatten.ReadDir(PfadKals)
            If err Is Nothing Then err = errKal
        End If
        Return err
    End Function

    ''' <summary>
    ''' Writes the settings file and loads the key table and calibrations anew.
    ''' </summary>
    Public Function SaveOptions() As clsErrCol
        Directory.CreateDirectory(Path.GetDirectoryName(FileOptionen))
        File.WriteAllLines(FileOptionen, {
            "PfadKals=" & PfadKals, "PfadProjekt=" & PfadProjekt, "FileSchltab=" & FileSchltab,
            "FileLiSchl=" & FileLiSchl, "FileEditor=" & FileEditor, "IsDHHN=" & IsDHHN,
            "UseSchlDB=" & UseSchlDB, "FGKennLand=" & FGKennLand, "Versionsprüfung=" & Versionsprüfung})
        Return LoadDaten()
    End Function
End Class
