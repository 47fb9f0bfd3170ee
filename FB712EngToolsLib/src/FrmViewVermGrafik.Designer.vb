<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViewVermGrafik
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
        Me.Pic = New System.Windows.Forms.PictureBox()
        Me.ConMen1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menPunktinfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menSuchePunkt = New System.Windows.Forms.ToolStripMenuItem()
        Me.menGesamtansicht = New System.Windows.Forms.ToolStripMenuItem()
        Me.menView = New System.Windows.Forms.ToolStripMenuItem()
        Me.menViewPKZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.panTools = New System.Windows.Forms.Panel()
        Me.PicMass = New System.Windows.Forms.PictureBox()
        Me.PicColors = New System.Windows.Forms.PictureBox()
        CType(Me.Pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConMen1.SuspendLayout()
        Me.panTools.SuspendLayout()
        CType(Me.PicMass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicColors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pic
        '
        Me.Pic.BackColor = System.Drawing.Color.White
        Me.Pic.ContextMenuStrip = Me.ConMen1
        Me.Pic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pic.Location = New System.Drawing.Point(0, 0)
        Me.Pic.Name = "Pic"
        Me.Pic.Size = New System.Drawing.Size(670, 592)
        Me.Pic.TabIndex = 0
        Me.Pic.TabStop = False
        '
        'ConMen1
        '
        Me.ConMen1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menPunktinfo, Me.menSuchePunkt, Me.menGesamtansicht, Me.menView, Me.menInfo})
        Me.ConMen1.Name = "ConMen1"
        Me.ConMen1.Size = New System.Drawing.Size(161, 114)
        '
        'menPunktinfo
        '
        Me.menPunktinfo.Name = "menPunktinfo"
        Me.menPunktinfo.Size = New System.Drawing.Size(160, 22)
        Me.menPunktinfo.Text = "Punktinfo"
        '
        'menSuchePunkt
        '
        Me.menSuchePunkt.Name = "menSuchePunkt"
        Me.menSuchePunkt.Size = New System.Drawing.Size(160, 22)
        Me.menSuchePunkt.Text = "Punkt suchen"
        '
        'menGesamtansicht
        '
        Me.menGesamtansicht.Name = "menGesamtansicht"
        Me.menGesamtansicht.Size = New System.Drawing.Size(160, 22)
        Me.menGesamtansicht.Text = "Gesamtansicht"
        '
        'menView
        '
        Me.menView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menViewPKZ})
        Me.menView.Name = "menView"
        Me.menView.Size = New System.Drawing.Size(160, 22)
        Me.menView.Text = "Ansicht"
        '
        'menViewPKZ
        '
        Me.menViewPKZ.CheckOnClick = True
        Me.menViewPKZ.Name = "menViewPKZ"
        Me.menViewPKZ.Size = New System.Drawing.Size(180, 22)
        Me.menViewPKZ.Text = "Punktkennzeichen"
        '
        'menInfo
        '
        Me.menInfo.Name = "menInfo"
        Me.menInfo.Size = New System.Drawing.Size(160, 22)
        Me.menInfo.Text = "Info"
        '
        'panTools
        '
        Me.panTools.Controls.Add(Me.PicColors)
        Me.panTools.Controls.Add(Me.PicMass)
        Me.panTools.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panTools.Location = New System.Drawing.Point(0, 592)
        Me.panTools.Name = "panTools"
        Me.panTools.Size = New System.Drawing.Size(670, 40)
        Me.panTools.TabIndex = 1
        '
        'PicMass
        '
        Me.PicMass.Location = New System.Drawing.Point(3, 3)
        Me.PicMass.Name = "PicMass"
        Me.PicMass.Size = New System.Drawing.Size(200, 34)
        Me.PicMass.TabIndex = 0
        Me.PicMass.TabStop = False
        '
        'PicColors
        '
        Me.PicColors.Location = New System.Drawing.Point(209, 3)
        Me.PicColors.Name = "PicColors"
        Me.PicColors.Size = New System.Drawing.Size(300, 34)
        Me.PicColors.TabIndex = 1
        Me.PicColors.TabStop = False
        '
        'FrmViewVermGrafik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 632)
        Me.Controls.Add(Me.Pic)
        Me.Controls.Add(Me.panTools)
        Me.Name = "FrmViewVermGrafik"
        Me.Text = "Lageübersicht"
        CType(Me.Pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConMen1.ResumeLayout(False)
        Me.panTools.ResumeLayout(False)
        CType(Me.PicMass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicColors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents Pic As PictureBox
    Protected Friend WithEvents ConMen1 As ContextMenuStrip
    Friend WithEvents menPunktinfo As ToolStripMenuItem
    Friend WithEvents menSuchePunkt As ToolStripMenuItem
    Friend WithEvents menGesamtansicht As ToolStripMenuItem
    Friend WithEvents menView As ToolStripMenuItem
    Protected Friend WithEvents menViewPKZ As ToolStripMenuItem
    Friend WithEvents menInfo As ToolStripMenuItem
    Protected Friend WithEvents panTools As Panel
    Protected Friend WithEvents PicMass As PictureBox
    Protected Friend WithEvents PicColors As PictureBox
End Class
