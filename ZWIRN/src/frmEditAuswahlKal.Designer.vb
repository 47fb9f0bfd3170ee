<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAuswahlKal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditAuswahlKal))
        Me.cmdBreak = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpLatte1 = New System.Windows.Forms.GroupBox()
        Me.txtLatte1 = New System.Windows.Forms.TextBox()
        Me.cbDatum1 = New System.Windows.Forms.ComboBox()
        Me.optManuell1 = New System.Windows.Forms.RadioButton()
        Me.optNo1 = New System.Windows.Forms.RadioButton()
        Me.optAuto1 = New System.Windows.Forms.RadioButton()
        Me.grpLatte2 = New System.Windows.Forms.GroupBox()
        Me.txtLatte2 = New System.Windows.Forms.TextBox()
        Me.cbDatum2 = New System.Windows.Forms.ComboBox()
        Me.optManuell2 = New System.Windows.Forms.RadioButton()
        Me.optNo2 = New System.Windows.Forms.RadioButton()
        Me.optAuto2 = New System.Windows.Forms.RadioButton()
        Me.grpLatte1.SuspendLayout()
        Me.grpLatte2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBreak
        '
        Me.cmdBreak.Location = New System.Drawing.Point(158, 246)
        Me.cmdBreak.Name = "cmdBreak"
        Me.cmdBreak.Size = New System.Drawing.Size(93, 32)
        Me.cmdBreak.TabIndex = 17
        Me.cmdBreak.Text = "Abbruch"
        Me.cmdBreak.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(31, 246)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(93, 32)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'grpLatte1
        '
        Me.grpLatte1.Controls.Add(Me.txtLatte1)
        Me.grpLatte1.Controls.Add(Me.cbDatum1)
        Me.grpLatte1.Controls.Add(Me.optManuell1)
        Me.grpLatte1.Controls.Add(Me.optNo1)
        Me.grpLatte1.Controls.Add(Me.optAuto1)
        Me.grpLatte1.Location = New System.Drawing.Point(12, 12)
        Me.grpLatte1.Name = "grpLatte1"
        Me.grpLatte1.Size = New System.Drawing.Size(124, 210)
        Me.grpLatte1.TabIndex = 18
        Me.grpLatte1.TabStop = False
        Me.grpLatte1.Text = "Latte1"
        '
        'txtLatte1
        '
        Me.txtLatte1.Enabled = False
        Me.txtLatte1.Location = New System.Drawing.Point(6, 33)
        Me.txtLatte1.Name = "txtLatte1"
        Me.txtLatte1.Size = New System.Drawing.Size(112, 20)
        Me.txtLatte1.TabIndex = 4
        '
        'cbDatum1
        '
        Me.cbDatum1.FormattingEnabled = True
        Me.cbDatum1.Location = New System.Drawing.Point(6, 176)
        Me.cbDatum1.Name = "cbDatum1"
        Me.cbDatum1.Size = New System.Drawing.Size(112, 21)
        Me.cbDatum1.TabIndex = 3
        '
        'optManuell1
        '
        Me.optManuell1.AutoSize = True
        Me.optManuell1.Location = New System.Drawing.Point(6, 140)
        Me.optManuell1.Name = "optManuell1"
        Me.optManuell1.Size = New System.Drawing.Size(62, 17)
        Me.optManuell1.TabIndex = 2
        Me.optManuell1.TabStop = True
        Me.optManuell1.Text = "Manuell"
        Me.optManuell1.UseVisualStyleBackColor = True
        '
        'optNo1
        '
        Me.optNo1.AutoSize = True
        Me.optNo1.Location = New System.Drawing.Point(6, 107)
        Me.optNo1.Name = "optNo1"
        Me.optNo1.Size = New System.Drawing.Size(52, 17)
        Me.optNo1.TabIndex = 1
        Me.optNo1.TabStop = True
        Me.optNo1.Text = "Keine"
        Me.optNo1.UseVisualStyleBackColor = True
        '
        'optAuto1
        '
        Me.optAuto1.AutoSize = True
        Me.optAuto1.Location = New System.Drawing.Point(6, 74)
        Me.optAuto1.Name = "optAuto1"
        Me.optAuto1.Size = New System.Drawing.Size(83, 17)
        Me.optAuto1.TabIndex = 0
        Me.optAuto1.TabStop = True
        Me.optAuto1.Text = "Automatisch"
        Me.optAuto1.UseVisualStyleBackColor = True
        '
        'grpLatte2
        '
        Me.grpLatte2.Controls.Add(Me.txtLatte2)
        Me.grpLatte2.Controls.Add(Me.cbDatum2)
        Me.grpLatte2.Controls.Add(Me.optManuell2)
        Me.grpLatte2.Controls.Add(Me.optNo2)
        Me.grpLatte2.Controls.Add(Me.optAuto2)
        Me.grpLatte2.Location = New System.Drawing.Point(142, 12)
        Me.grpLatte2.Name = "grpLatte2"
        Me.grpLatte2.Size = New System.Drawing.Size(124, 210)
        Me.grpLatte2.TabIndex = 19
        Me.grpLatte2.TabStop = False
        Me.grpLatte2.Text = "Latte2"
        '
        'txtLatte2
        '
        Me.txtLatte2.Enabled = False
        Me.txtLatte2.Location = New System.Drawing.Point(6, 33)
        Me.txtLatte2.Name = "txtLatte2"
        Me.txtLatte2.Size = New System.Drawing.Size(112, 20)
        Me.txtLatte2.TabIndex = 4
        '
        'cbDatum2
        '
        Me.cbDatum2.FormattingEnabled = True
        Me.cbDatum2.Location = New System.Drawing.Point(6, 176)
        Me.cbDatum2.Name = "cbDatum2"
        Me.cbDatum2.Size = New System.Drawing.Size(112, 21)
        Me.cbDatum2.TabIndex = 3
        '
        'optManuell2
        '
        Me.optManuell2.AutoSize = True
        Me.optManuell2.Location = New System.Drawing.Point(6, 140)
        Me.optManuell2.Name = "optManuell2"
        Me.optManuell2.Size = New System.Drawing.Size(62, 17)
        Me.optManuell2.TabIndex = 2
        Me.optManuell2.TabStop = True
        Me.optManuell2.Text = "Manuell"
        Me.optManuell2.UseVisualStyleBackColor = True
        '
        'optNo2
        '
        Me.optNo2.AutoSize = True
        Me.optNo2.Location = New System.Drawing.Point(6, 107)
        Me.optNo2.Name = "optNo2"
        Me.optNo2.Size = New System.Drawing.Size(52, 17)
        Me.optNo2.TabIndex = 1
        Me.optNo2.TabStop = True
        Me.optNo2.Text = "Keine"
        Me.optNo2.UseVisualStyleBackColor = True
        '
        'optAuto2
        '
        Me.optAuto2.AutoSize = True
        Me.optAuto2.Location = New System.Drawing.Point(6, 74)
        Me.optAuto2.Name = "optAuto2"
        Me.optAuto2.Size = New System.Drawing.Size(83, 17)
        Me.optAuto2.TabIndex = 0
        Me.optAuto2.TabStop = True
        Me.optAuto2.Text = "Automatisch"
        Me.optAuto2.UseVisualStyleBackColor = True
        '
        'frmEditAuswahlKal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 303)
        Me.Controls.Add(Me.grpLatte2)
        Me.Controls.Add(Me.grpLatte1)
        Me.Controls.Add(Me.cmdBreak)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditAuswahlKal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kalibrierdatenfestlegung"
        Me.grpLatte1.ResumeLayout(False)
        Me.grpLatte1.PerformLayout()
        Me.grpLatte2.ResumeLayout(False)
        Me.grpLatte2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBreak As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents grpLatte1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAuto1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtLatte1 As System.Windows.Forms.TextBox
    Friend WithEvents cbDatum1 As System.Windows.Forms.ComboBox
    Friend WithEvents optManuell1 As System.Windows.Forms.RadioButton
    Friend WithEvents optNo1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpLatte2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLatte2 As System.Windows.Forms.TextBox
    Friend WithEvents cbDatum2 As System.Windows.Forms.ComboBox
    Friend WithEvents optManuell2 As System.Windows.Forms.RadioButton
    Friend WithEvents optNo2 As System.Windows.Forms.RadioButton
    Friend WithEvents optAuto2 As System.Windows.Forms.RadioButton
End Class
