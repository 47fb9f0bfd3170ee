<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewInfo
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
        Me.lvwInfo = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colWert = New System.Windows.Forms.ColumnHeader()
        Me.cmdGrafik = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvwInfo
        '
        Me.lvwInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colWert})
        Me.lvwInfo.FullRowSelect = True
        Me.lvwInfo.GridLines = True
        Me.lvwInfo.HideSelection = False
        Me.lvwInfo.Location = New System.Drawing.Point(12, 12)
        Me.lvwInfo.MultiSelect = False
        Me.lvwInfo.Name = "lvwInfo"
        Me.lvwInfo.Size = New System.Drawing.Size(296, 88)
        Me.lvwInfo.TabIndex = 0
        Me.lvwInfo.UseCompatibleStateImageBehavior = False
        Me.lvwInfo.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Bezeichnung"
        Me.colName.Width = 160
        '
        'colWert
        '
        Me.colWert.Text = "Wert"
        Me.colWert.Width = 126
        '
        'cmdGrafik
        '
        Me.cmdGrafik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrafik.Location = New System.Drawing.Point(146, 112)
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
        Me.cmdClose.Location = New System.Drawing.Point(252, 112)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 26)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmViewInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(320, 150)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdGrafik)
        Me.Controls.Add(Me.lvwInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Punktinfo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwInfo As ListView
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colWert As ColumnHeader
    Friend WithEvents cmdGrafik As Button
    Friend WithEvents cmdClose As Button
End Class
