<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewZWIRNStrecke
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
        Me.lvwStrecken = New System.Windows.Forms.ListView()
        Me.cmdGrafik = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvwStrecken
        '
        Me.lvwStrecken.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwStrecken.FullRowSelect = True
        Me.lvwStrecken.GridLines = True
        Me.lvwStrecken.HideSelection = False
        Me.lvwStrecken.Location = New System.Drawing.Point(12, 12)
        Me.lvwStrecken.MultiSelect = False
        Me.lvwStrecken.Name = "lvwStrecken"
        Me.lvwStrecken.Size = New System.Drawing.Size(736, 178)
        Me.lvwStrecken.TabIndex = 0
        Me.lvwStrecken.UseCompatibleStateImageBehavior = False
        Me.lvwStrecken.View = System.Windows.Forms.View.Details
        '
        'cmdGrafik
        '
        Me.cmdGrafik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrafik.Location = New System.Drawing.Point(586, 202)
        Me.cmdGrafik.Name = "cmdGrafik"
        Me.cmdGrafik.Size = New System.Drawing.Size(100, 26)
        Me.cmdGrafik.TabIndex = 1
        Me.cmdGrafik.Text = "In Karte zeigen"
        Me.cmdGrafik.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(692, 202)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 26)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmViewZWIRNStrecke
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(760, 240)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdGrafik)
        Me.Controls.Add(Me.lvwStrecken)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewZWIRNStrecke"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einzelstrecken"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwStrecken As ListView
    Friend WithEvents cmdGrafik As Button
    Friend WithEvents cmdClose As Button
End Class
