<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPrg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditPrg))
        Me.cmdBreak = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.FolderDia = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabSonstiges = New System.Windows.Forms.TabPage()
        Me.chkDHHN = New System.Windows.Forms.CheckBox()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.cmdFileEditor = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbLaender = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabDateien = New System.Windows.Forms.TabPage()
        Me.chkUseSchlDB = New System.Windows.Forms.CheckBox()
        Me.txtDirKals = New System.Windows.Forms.TextBox()
        Me.txtFileLiSchlTab = New System.Windows.Forms.TextBox()
        Me.txtFileSchlTab = New System.Windows.Forms.TextBox()
        Me.txtDirProjekte = New System.Windows.Forms.TextBox()
        Me.cmdDirkals = New System.Windows.Forms.Button()
        Me.lblDirKals = New System.Windows.Forms.Label()
        Me.cmdFileLiSchlTab = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdFileSchlTab = New System.Windows.Forms.Button()
        Me.lblSchlTab = New System.Windows.Forms.Label()
        Me.cmdDirProjekte = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabUpdates = New System.Windows.Forms.TabPage()
        Me.grpUpdateprüfung = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ChkUpdateprüfung = New System.Windows.Forms.CheckBox()
        Me.TabSonstiges.SuspendLayout()
        Me.TabDateien.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabUpdates.SuspendLayout()
        Me.grpUpdateprüfung.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBreak
        '
        Me.cmdBreak.Location = New System.Drawing.Point(207, 381)
        Me.cmdBreak.Name = "cmdBreak"
        Me.cmdBreak.Size = New System.Drawing.Size(93, 32)
        Me.cmdBreak.TabIndex = 18
        Me.cmdBreak.Text = "Abbruch"
        Me.cmdBreak.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(80, 381)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(93, 32)
        Me.cmdOK.TabIndex = 17
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'FileDiaOpen
        '
        Me.FileDiaOpen.FileName = "Datei auswählen"
        '
        'TabSonstiges
        '
        Me.TabSonstiges.Controls.Add(Me.chkDHHN)
        Me.TabSonstiges.Controls.Add(Me.txtEditor)
        Me.TabSonstiges.Controls.Add(Me.cmdFileEditor)
        Me.TabSonstiges.Controls.Add(Me.Label4)
        Me.TabSonstiges.Controls.Add(Me.cbLaender)
        Me.TabSonstiges.Controls.Add(Me.Label2)
        Me.TabSonstiges.Location = New System.Drawing.Point(4, 22)
        Me.TabSonstiges.Name = "TabSonstiges"
        Me.TabSonstiges.Size = New System.Drawing.Size(365, 275)
        Me.TabSonstiges.TabIndex = 3
        Me.TabSonstiges.Text = "Sonstiges"
        Me.TabSonstiges.UseVisualStyleBackColor = True
        '
        'chkDHHN
        '
        Me.chkDHHN.Location = New System.Drawing.Point(16, 98)
        Me.chkDHHN.Name = "chkDHHN"
        Me.chkDHHN.Size = New System.Drawing.Size(199, 37)
        Me.chkDHHN.TabIndex = 19
        Me.chkDHHN.Text = "Linienbezeichnung gemäß DHHN"
        Me.chkDHHN.UseVisualStyleBackColor = True
        '
        'txtEditor
        '
        Me.txtEditor.Location = New System.Drawing.Point(16, 53)
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.Size = New System.Drawing.Size(259, 20)
        Me.txtEditor.TabIndex = 16
        '
        'cmdFileEditor
        '
        Me.cmdFileEditor.Image = CType(resources.GetObject("cmdFileEditor.Image"), System.Drawing.Image)
        Me.cmdFileEditor.Location = New System.Drawing.Point(275, 53)
        Me.cmdFileEditor.Name = "cmdFileEditor"
        Me.cmdFileEditor.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileEditor.TabIndex = 18
        Me.cmdFileEditor.UseCompatibleTextRendering = True
        Me.cmdFileEditor.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Texteditor"
        '
        'cbLaender
        '
        Me.cbLaender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLaender.FormattingEnabled = True
        Me.cbLaender.Location = New System.Drawing.Point(16, 193)
        Me.cbLaender.Name = "cbLaender"
        Me.cbLaender.Size = New System.Drawing.Size(306, 21)
        Me.cbLaender.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 177)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Fehlergrenze"
        '
        'TabDateien
        '
        Me.TabDateien.Controls.Add(Me.chkUseSchlDB)
        Me.TabDateien.Controls.Add(Me.txtDirKals)
        Me.TabDateien.Controls.Add(Me.txtFileLiSchlTab)
        Me.TabDateien.Controls.Add(Me.txtFileSchlTab)
        Me.TabDateien.Controls.Add(Me.txtDirProjekte)
        Me.TabDateien.Controls.Add(Me.cmdDirkals)
        Me.TabDateien.Controls.Add(Me.lblDirKals)
        Me.TabDateien.Controls.Add(Me.cmdFileLiSchlTab)
        Me.TabDateien.Controls.Add(Me.Label8)
        Me.TabDateien.Controls.Add(Me.cmdFileSchlTab)
        Me.TabDateien.Controls.Add(Me.lblSchlTab)
        Me.TabDateien.Controls.Add(Me.cmdDirProjekte)
        Me.TabDateien.Controls.Add(Me.Label1)
        Me.TabDateien.Location = New System.Drawing.Point(4, 22)
        Me.TabDateien.Name = "TabDateien"
        Me.TabDateien.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDateien.Size = New System.Drawing.Size(365, 275)
        Me.TabDateien.TabIndex = 0
        Me.TabDateien.Text = "Verzeichnisse/Dateien"
        Me.TabDateien.UseVisualStyleBackColor = True
        '
        'chkUseSchlDB
        '
        Me.chkUseSchlDB.Location = New System.Drawing.Point(18, 62)
        Me.chkUseSchlDB.Name = "chkUseSchlDB"
        Me.chkUseSchlDB.Size = New System.Drawing.Size(199, 37)
        Me.chkUseSchlDB.TabIndex = 28
        Me.chkUseSchlDB.Text = "Schlüsseldatenbank verwenden"
        Me.chkUseSchlDB.UseVisualStyleBackColor = True
        '
        'txtDirKals
        '
        Me.txtDirKals.Location = New System.Drawing.Point(18, 232)
        Me.txtDirKals.Name = "txtDirKals"
        Me.txtDirKals.Size = New System.Drawing.Size(259, 20)
        Me.txtDirKals.TabIndex = 25
        '
        'txtFileLiSchlTab
        '
        Me.txtFileLiSchlTab.Location = New System.Drawing.Point(18, 180)
        Me.txtFileLiSchlTab.Name = "txtFileLiSchlTab"
        Me.txtFileLiSchlTab.Size = New System.Drawing.Size(259, 20)
        Me.txtFileLiSchlTab.TabIndex = 16
        '
        'txtFileSchlTab
        '
        Me.txtFileSchlTab.Location = New System.Drawing.Point(18, 132)
        Me.txtFileSchlTab.Name = "txtFileSchlTab"
        Me.txtFileSchlTab.Size = New System.Drawing.Size(259, 20)
        Me.txtFileSchlTab.TabIndex = 13
        '
        'txtDirProjekte
        '
        Me.txtDirProjekte.Location = New System.Drawing.Point(18, 36)
        Me.txtDirProjekte.Name = "txtDirProjekte"
        Me.txtDirProjekte.Size = New System.Drawing.Size(259, 20)
        Me.txtDirProjekte.TabIndex = 8
        '
        'cmdDirkals
        '
        Me.cmdDirkals.Image = CType(resources.GetObject("cmdDirkals.Image"), System.Drawing.Image)
        Me.cmdDirkals.Location = New System.Drawing.Point(277, 232)
        Me.cmdDirkals.Name = "cmdDirkals"
        Me.cmdDirkals.Size = New System.Drawing.Size(25, 20)
        Me.cmdDirkals.TabIndex = 27
        Me.cmdDirkals.UseCompatibleTextRendering = True
        Me.cmdDirkals.UseVisualStyleBackColor = True
        '
        'lblDirKals
        '
        Me.lblDirKals.AutoSize = True
        Me.lblDirKals.Location = New System.Drawing.Point(15, 216)
        Me.lblDirKals.Name = "lblDirKals"
        Me.lblDirKals.Size = New System.Drawing.Size(110, 13)
        Me.lblDirKals.TabIndex = 26
        Me.lblDirKals.Text = "Pool für Kalibrierdaten"
        '
        'cmdFileLiSchlTab
        '
        Me.cmdFileLiSchlTab.Image = CType(resources.GetObject("cmdFileLiSchlTab.Image"), System.Drawing.Image)
        Me.cmdFileLiSchlTab.Location = New System.Drawing.Point(277, 180)
        Me.cmdFileLiSchlTab.Name = "cmdFileLiSchlTab"
        Me.cmdFileLiSchlTab.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileLiSchlTab.TabIndex = 18
        Me.cmdFileLiSchlTab.UseCompatibleTextRendering = True
        Me.cmdFileLiSchlTab.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Linien-Schleifen-Tabelle"
        '
        'cmdFileSchlTab
        '
        Me.cmdFileSchlTab.Image = CType(resources.GetObject("cmdFileSchlTab.Image"), System.Drawing.Image)
        Me.cmdFileSchlTab.Location = New System.Drawing.Point(277, 132)
        Me.cmdFileSchlTab.Name = "cmdFileSchlTab"
        Me.cmdFileSchlTab.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileSchlTab.TabIndex = 15
        Me.cmdFileSchlTab.UseCompatibleTextRendering = True
        Me.cmdFileSchlTab.UseVisualStyleBackColor = True
        '
        'lblSchlTab
        '
        Me.lblSchlTab.AutoSize = True
        Me.lblSchlTab.Location = New System.Drawing.Point(15, 116)
        Me.lblSchlTab.Name = "lblSchlTab"
        Me.lblSchlTab.Size = New System.Drawing.Size(83, 13)
        Me.lblSchlTab.TabIndex = 14
        Me.lblSchlTab.Text = "Schlüsseltabelle"
        '
        'cmdDirProjekte
        '
        Me.cmdDirProjekte.Image = CType(resources.GetObject("cmdDirProjekte.Image"), System.Drawing.Image)
        Me.cmdDirProjekte.Location = New System.Drawing.Point(277, 36)
        Me.cmdDirProjekte.Name = "cmdDirProjekte"
        Me.cmdDirProjekte.Size = New System.Drawing.Size(25, 20)
        Me.cmdDirProjekte.TabIndex = 12
        Me.cmdDirProjekte.UseCompatibleTextRendering = True
        Me.cmdDirProjekte.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Pool für Verfahrensordner"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabDateien)
        Me.TabControl1.Controls.Add(Me.TabSonstiges)
        Me.TabControl1.Controls.Add(Me.TabUpdates)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(373, 301)
        Me.TabControl1.TabIndex = 19
        '
        'TabUpdates
        '
        Me.TabUpdates.Controls.Add(Me.grpUpdateprüfung)
        Me.TabUpdates.Location = New System.Drawing.Point(4, 22)
        Me.TabUpdates.Name = "TabUpdates"
        Me.TabUpdates.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUpdates.Size = New System.Drawing.Size(365, 275)
        Me.TabUpdates.TabIndex = 4
        Me.TabUpdates.Text = "Updates"
        Me.TabUpdates.UseVisualStyleBackColor = True
        '
        'grpUpdateprüfung
        '
        Me.grpUpdateprüfung.Controls.Add(Me.Label5)
        Me.grpUpdateprüfung.Controls.Add(Me.ChkUpdateprüfung)
        Me.grpUpdateprüfung.Location = New System.Drawing.Point(20, 29)
        Me.grpUpdateprüfung.Name = "grpUpdateprüfung"
        Me.grpUpdateprüfung.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.grpUpdateprüfung.Size = New System.Drawing.Size(318, 76)
        Me.grpUpdateprüfung.TabIndex = 19
        Me.grpUpdateprüfung.TabStop = False
        Me.grpUpdateprüfung.Text = "Updateprüfung"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(32, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(238, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "und ggf. Hinweis auf eine neue Version anzeigen"
        '
        'ChkUpdateprüfung
        '
        Me.ChkUpdateprüfung.AutoSize = True
        Me.ChkUpdateprüfung.Checked = True
        Me.ChkUpdateprüfung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUpdateprüfung.Location = New System.Drawing.Point(15, 21)
        Me.ChkUpdateprüfung.Name = "ChkUpdateprüfung"
        Me.ChkUpdateprüfung.Size = New System.Drawing.Size(177, 17)
        Me.ChkUpdateprüfung.TabIndex = 1
        Me.ChkUpdateprüfung.Text = "bei jedem Programmstart prüfen "
        Me.ChkUpdateprüfung.UseVisualStyleBackColor = True
        '
        'frmEditPrg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 463)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdBreak)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditPrg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grundeinstellungen"
        Me.TabSonstiges.ResumeLayout(False)
        Me.TabSonstiges.PerformLayout()
        Me.TabDateien.ResumeLayout(False)
        Me.TabDateien.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabUpdates.ResumeLayout(False)
        Me.grpUpdateprüfung.ResumeLayout(False)
        Me.grpUpdateprüfung.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdBreak As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents FileDiaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderDia As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabSonstiges As System.Windows.Forms.TabPage
    Friend WithEvents chkDHHN As System.Windows.Forms.CheckBox
    Friend WithEvents txtEditor As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileEditor As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbLaender As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabDateien As System.Windows.Forms.TabPage
    Friend WithEvents chkUseSchlDB As System.Windows.Forms.CheckBox
    Friend WithEvents txtDirKals As System.Windows.Forms.TextBox
    Friend WithEvents txtFileLiSchlTab As System.Windows.Forms.TextBox
    Friend WithEvents txtFileSchlTab As System.Windows.Forms.TextBox
    Friend WithEvents txtDirProjekte As System.Windows.Forms.TextBox
    Friend WithEvents cmdDirkals As System.Windows.Forms.Button
    Friend WithEvents lblDirKals As System.Windows.Forms.Label
    Friend WithEvents cmdFileLiSchlTab As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdFileSchlTab As System.Windows.Forms.Button
    Friend WithEvents lblSchlTab As System.Windows.Forms.Label
    Friend WithEvents cmdDirProjekte As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabUpdates As TabPage
    Friend WithEvents grpUpdateprüfung As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ChkUpdateprüfung As CheckBox
End Class
