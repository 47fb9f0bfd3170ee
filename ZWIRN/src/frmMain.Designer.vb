<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menDatei = New System.Windows.Forms.ToolStripMenuItem("Datei")
        Me.menNeu = New System.Windows.Forms.ToolStripMenuItem("Neues Verfahren...")
        Me.menOeffnen = New System.Windows.Forms.ToolStripMenuItem("Verfahren öffnen...")
        Me.menSchliessen = New System.Windows.Forms.ToolStripMenuItem("Verfahren schließen")
        Me.menBeenden = New System.Windows.Forms.ToolStripMenuItem("Beenden")
        Me.menEinstellungen = New System.Windows.Forms.ToolStripMenuItem("Einstellungen")
        Me.menOptionen = New System.Windows.Forms.ToolStripMenuItem("Programmoptionen...")
        Me.menProjekt = New System.Windows.Forms.ToolStripMenuItem("Verfahrenseinstellungen")
        Me.menKals = New System.Windows.Forms.ToolStripMenuItem("Kalibrierdatenauswahl...")
        Me.menAuswertung = New System.Windows.Forms.ToolStripMenuItem("Auswertung")
        Me.menStart = New System.Windows.Forms.ToolStripMenuItem("Auswertung starten")
        Me.menProtokoll = New System.Windows.Forms.ToolStripMenuItem("Protokoll anzeigen")
        Me.menAnsicht = New System.Windows.Forms.ToolStripMenuItem("Ansicht")
        Me.menErgebnis = New System.Windows.Forms.ToolStripMenuItem("Ergebnisliste")
        Me.menKarte = New System.Windows.Forms.ToolStripMenuItem("Karte")
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menDatei, Me.menEinstellungen, Me.menAuswertung, Me.menAnsicht})
        Me.menDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menNeu, Me.menOeffnen, Me.menSchliessen, Me.menBeenden})
        Me.menEinstellungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menOptionen, Me.menProjekt, Me.menKals})
        Me.menAuswertung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menStart, Me.menProtokoll})
        Me.menAnsicht.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menErgebnis, Me.menKarte})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 650)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "ZWIRN"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menOeffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menSchliessen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menEinstellungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menOptionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menProjekt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menKals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menAuswertung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menProtokoll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menAnsicht As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menErgebnis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menKarte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileDiaOpen As System.Windows.Forms.OpenFileDialog
End Class
