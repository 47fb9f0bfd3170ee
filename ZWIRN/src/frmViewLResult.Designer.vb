<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewLResult
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewLResult))
        Me.viewStrecken = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menShowPunktlageA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menShowPunktlageE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.statAnzStrecken = New System.Windows.Forms.ToolStripLabel()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'viewStrecken
        '
        Me.viewStrecken.ContextMenuStrip = Me.ContextMenuStrip1
        Me.viewStrecken.Dock = System.Windows.Forms.DockStyle.Top
        Me.viewStrecken.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.viewStrecken.FullRowSelect = True
        Me.viewStrecken.Location = New System.Drawing.Point(0, 0)
        Me.viewStrecken.MultiSelect = False
        Me.viewStrecken.Name = "viewStrecken"
        Me.viewStrecken.Size = New System.Drawing.Size(714, 451)
        Me.viewStrecken.TabIndex = 35
        Me.viewStrecken.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menShowPunktlageA, Me.menShowPunktlageE})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(196, 48)
        '
        'menShowPunktlageA
        '
        Me.menShowPunktlageA.Name = "menShowPunktlageA"
        Me.menShowPunktlageA.Size = New System.Drawing.Size(195, 22)
        Me.menShowPunktlageA.Text = "Punktlage AP anzeigen"
        '
        'menShowPunktlageE
        '
        Me.menShowPunktlageE.Name = "menShowPunktlageE"
        Me.menShowPunktlageE.Size = New System.Drawing.Size(195, 22)
        Me.menShowPunktlageE.Text = "Punktlage EP anzeigen"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statAnzStrecken})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 503)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(714, 25)
        Me.ToolStrip1.TabIndex = 36
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'statAnzStrecken
        '
        Me.statAnzStrecken.Name = "statAnzStrecken"
        Me.statAnzStrecken.Size = New System.Drawing.Size(89, 22)
        Me.statAnzStrecken.Text = "ToolStripLabel1"
        '
        'frmViewLResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(714, 528)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.viewStrecken)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmViewLResult"
        Me.Text = "frmViewLResult"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents viewStrecken As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents statAnzStrecken As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menShowPunktlageA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menShowPunktlageE As System.Windows.Forms.ToolStripMenuItem
End Class
