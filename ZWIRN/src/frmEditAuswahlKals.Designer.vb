<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAuswahlKals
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditAuswahlKals))
        Me.cmdBreak = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdChange = New System.Windows.Forms.Button()
        Me.viewKals = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menKalNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menKalAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBreak
        '
        Me.cmdBreak.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBreak.Location = New System.Drawing.Point(543, 352)
        Me.cmdBreak.Name = "cmdBreak"
        Me.cmdBreak.Size = New System.Drawing.Size(93, 32)
        Me.cmdBreak.TabIndex = 17
        Me.cmdBreak.Text = "Abbruch"
        Me.cmdBreak.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(543, 302)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(93, 32)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdChange
        '
        Me.cmdChange.Location = New System.Drawing.Point(543, 12)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.Size = New System.Drawing.Size(93, 32)
        Me.cmdChange.TabIndex = 18
        Me.cmdChange.Text = "Ändern"
        Me.cmdChange.UseVisualStyleBackColor = True
        '
        'viewKals
        '
        Me.viewKals.ContextMenuStrip = Me.ContextMenuStrip1
        Me.viewKals.FullRowSelect = True
        Me.viewKals.Location = New System.Drawing.Point(3, 2)
        Me.viewKals.MultiSelect = False
        Me.viewKals.Name = "viewKals"
        Me.viewKals.Size = New System.Drawing.Size(534, 407)
        Me.viewKals.TabIndex = 19
        Me.viewKals.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menKalNo, Me.menKalAuto})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(309, 48)
        '
        'menKalNo
        '
        Me.menKalNo.Name = "menKalNo"
        Me.menKalNo.Size = New System.Drawing.Size(308, 22)
        Me.menKalNo.Text = "Keine Berücksichtigung von Kalibrierdaten"
        '
        'menKalAuto
        '
        Me.menKalAuto.Name = "menKalAuto"
        Me.menKalAuto.Size = New System.Drawing.Size(308, 22)
        Me.menKalAuto.Text = "Autom. Berücksichtigung von Kalibrierdaten"
        '
        'frmEditAuswahlKals
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdBreak
        Me.ClientSize = New System.Drawing.Size(648, 412)
        Me.Controls.Add(Me.viewKals)
        Me.Controls.Add(Me.cmdChange)
        Me.Controls.Add(Me.cmdBreak)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditAuswahlKals"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kalibrierdatenfestlegung für verwendete Latten"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBreak As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdChange As Button
    Friend WithEvents viewKals As ListView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents menKalNo As ToolStripMenuItem
    Friend WithEvents menKalAuto As ToolStripMenuItem
End Class
