<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProjekt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditProjekt))
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.chkProtHeader = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.OptFehler3 = New System.Windows.Forms.RadioButton()
        Me.optFehler2 = New System.Windows.Forms.RadioButton()
        Me.OptFehler1 = New System.Windows.Forms.RadioButton()
        Me.lblZS = New System.Windows.Forms.Label()
        Me.lblKorr = New System.Windows.Forms.Label()
        Me.cbKorrSt = New System.Windows.Forms.ComboBox()
        Me.chkWorkkal = New System.Windows.Forms.CheckBox()
        Me.chkWorkLINIVSort = New System.Windows.Forms.CheckBox()
        Me.chkWorkLINIV = New System.Windows.Forms.CheckBox()
        Me.chkWorkNIMEDA = New System.Windows.Forms.CheckBox()
        Me.chkWorkPunktdaten = New System.Windows.Forms.CheckBox()
        Me.chkWorkFehler = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkProtAll = New System.Windows.Forms.CheckBox()
        Me.chkProtFehlerVerb = New System.Windows.Forms.CheckBox()
        Me.chkProtLINIV = New System.Windows.Forms.CheckBox()
        Me.chkProtHP = New System.Windows.Forms.CheckBox()
        Me.chkProtKorr = New System.Windows.Forms.CheckBox()
        Me.chkProtKal = New System.Windows.Forms.CheckBox()
        Me.chkProtFehler = New System.Windows.Forms.CheckBox()
        Me.chkProtHinRueck = New System.Windows.Forms.CheckBox()
        Me.chkProtEinzel = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbAuftraggeber = New System.Windows.Forms.ComboBox()
        Me.grpFiles = New System.Windows.Forms.GroupBox()
        Me.txtFilePunkte = New System.Windows.Forms.TextBox()
        Me.cmdFilePunkte = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFileProt = New System.Windows.Forms.TextBox()
        Me.cmdFileProt = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFileNIMEDA = New System.Windows.Forms.TextBox()
        Me.cmdFileNIMEDA = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFileLINIV = New System.Windows.Forms.TextBox()
        Me.cmdFileLINIV = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFileZWIRN = New System.Windows.Forms.TextBox()
        Me.cmdFileZWIRN = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpProjekt = New System.Windows.Forms.GroupBox()
        Me.txtProjekt = New System.Windows.Forms.TextBox()
        Me.FileDiaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panFrame = New System.Windows.Forms.Panel()
        Me.lblDHHN = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpOptions.SuspendLayout()
        Me.grpFiles.SuspendLayout()
        Me.grpProjekt.SuspendLayout()
        Me.panFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.chkProtHeader)
        Me.grpOptions.Controls.Add(Me.Label5)
        Me.grpOptions.Controls.Add(Me.OptFehler3)
        Me.grpOptions.Controls.Add(Me.optFehler2)
        Me.grpOptions.Controls.Add(Me.OptFehler1)
        Me.grpOptions.Controls.Add(Me.lblZS)
        Me.grpOptions.Controls.Add(Me.lblKorr)
        Me.grpOptions.Controls.Add(Me.cbKorrSt)
        Me.grpOptions.Controls.Add(Me.chkWorkkal)
        Me.grpOptions.Controls.Add(Me.chkWorkLINIVSort)
        Me.grpOptions.Controls.Add(Me.chkWorkLINIV)
        Me.grpOptions.Controls.Add(Me.chkWorkNIMEDA)
        Me.grpOptions.Controls.Add(Me.chkWorkPunktdaten)
        Me.grpOptions.Controls.Add(Me.chkWorkFehler)
        Me.grpOptions.Controls.Add(Me.Label1)
        Me.grpOptions.Controls.Add(Me.chkProtAll)
        Me.grpOptions.Controls.Add(Me.chkProtFehlerVerb)
        Me.grpOptions.Controls.Add(Me.chkProtLINIV)
        Me.grpOptions.Controls.Add(Me.chkProtHP)
        Me.grpOptions.Controls.Add(Me.chkProtKorr)
        Me.grpOptions.Controls.Add(Me.chkProtKal)
        Me.grpOptions.Controls.Add(Me.chkProtFehler)
        Me.grpOptions.Controls.Add(Me.chkProtHinRueck)
        Me.grpOptions.Controls.Add(Me.chkProtEinzel)
        Me.grpOptions.Controls.Add(Me.Label2)
        Me.grpOptions.Controls.Add(Me.cbAuftraggeber)
        Me.grpOptions.Location = New System.Drawing.Point(399, 81)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(408, 383)
        Me.grpOptions.TabIndex = 0
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Optionen"
        '
        'chkProtHeader
        '
        Me.chkProtHeader.AutoSize = True
        Me.chkProtHeader.Checked = True
        Me.chkProtHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtHeader.Location = New System.Drawing.Point(83, 203)
        Me.chkProtHeader.Name = "chkProtHeader"
        Me.chkProtHeader.Size = New System.Drawing.Size(88, 17)
        Me.chkProtHeader.TabIndex = 32
        Me.chkProtHeader.Text = "Headerdaten"
        Me.chkProtHeader.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(356, 362)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Ordnung"
        '
        'OptFehler3
        '
        Me.OptFehler3.AutoSize = True
        Me.OptFehler3.Location = New System.Drawing.Point(325, 360)
        Me.OptFehler3.Name = "OptFehler3"
        Me.OptFehler3.Size = New System.Drawing.Size(34, 17)
        Me.OptFehler3.TabIndex = 30
        Me.OptFehler3.TabStop = True
        Me.OptFehler3.Text = "3."
        Me.OptFehler3.UseVisualStyleBackColor = True
        '
        'optFehler2
        '
        Me.optFehler2.AutoSize = True
        Me.optFehler2.Location = New System.Drawing.Point(288, 360)
        Me.optFehler2.Name = "optFehler2"
        Me.optFehler2.Size = New System.Drawing.Size(34, 17)
        Me.optFehler2.TabIndex = 29
        Me.optFehler2.TabStop = True
        Me.optFehler2.Text = "2."
        Me.optFehler2.UseVisualStyleBackColor = True
        '
        'OptFehler1
        '
        Me.OptFehler1.AutoSize = True
        Me.OptFehler1.Location = New System.Drawing.Point(251, 360)
        Me.OptFehler1.Name = "OptFehler1"
        Me.OptFehler1.Size = New System.Drawing.Size(34, 17)
        Me.OptFehler1.TabIndex = 28
        Me.OptFehler1.TabStop = True
        Me.OptFehler1.Text = "1."
        Me.OptFehler1.UseVisualStyleBackColor = True
        '
        'lblZS
        '
        Me.lblZS.AutoSize = True
        Me.lblZS.Location = New System.Drawing.Point(19, 364)
        Me.lblZS.Name = "lblZS"
        Me.lblZS.Size = New System.Drawing.Size(216, 13)
        Me.lblZS.TabIndex = 27
        Me.lblZS.Text = "Zul. Abweichung (Fehlergrenze)  ZS für Test"
        '
        'lblKorr
        '
        Me.lblKorr.AutoSize = True
        Me.lblKorr.Location = New System.Drawing.Point(163, 337)
        Me.lblKorr.Name = "lblKorr"
        Me.lblKorr.Size = New System.Drawing.Size(100, 13)
        Me.lblKorr.TabIndex = 26
        Me.lblKorr.Text = "Korrektionszustand:"
        '
        'cbKorrSt
        '
        Me.cbKorrSt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKorrSt.FormattingEnabled = True
        Me.cbKorrSt.Location = New System.Drawing.Point(267, 329)
        Me.cbKorrSt.Name = "cbKorrSt"
        Me.cbKorrSt.Size = New System.Drawing.Size(38, 21)
        Me.cbKorrSt.TabIndex = 25
        '
        'chkWorkkal
        '
        Me.chkWorkkal.Location = New System.Drawing.Point(163, 258)
        Me.chkWorkkal.Name = "chkWorkkal"
        Me.chkWorkkal.Size = New System.Drawing.Size(163, 37)
        Me.chkWorkkal.TabIndex = 24
        Me.chkWorkkal.Text = "manuelle Kalibrierdatenausw."
        Me.chkWorkkal.UseVisualStyleBackColor = True
        '
        'chkWorkLINIVSort
        '
        Me.chkWorkLINIVSort.AutoSize = True
        Me.chkWorkLINIVSort.Location = New System.Drawing.Point(297, 301)
        Me.chkWorkLINIVSort.Name = "chkWorkLINIVSort"
        Me.chkWorkLINIVSort.Size = New System.Drawing.Size(57, 17)
        Me.chkWorkLINIVSort.TabIndex = 23
        Me.chkWorkLINIVSort.Text = "sortiert"
        Me.chkWorkLINIVSort.UseVisualStyleBackColor = True
        '
        'chkWorkLINIV
        '
        Me.chkWorkLINIV.AutoSize = True
        Me.chkWorkLINIV.Checked = True
        Me.chkWorkLINIV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWorkLINIV.Location = New System.Drawing.Point(163, 301)
        Me.chkWorkLINIV.Name = "chkWorkLINIV"
        Me.chkWorkLINIV.Size = New System.Drawing.Size(128, 17)
        Me.chkWorkLINIV.TabIndex = 22
        Me.chkWorkLINIV.Text = "LINIV-Datei erzeugen"
        Me.chkWorkLINIV.UseVisualStyleBackColor = True
        '
        'chkWorkNIMEDA
        '
        Me.chkWorkNIMEDA.AutoSize = True
        Me.chkWorkNIMEDA.Checked = True
        Me.chkWorkNIMEDA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWorkNIMEDA.Location = New System.Drawing.Point(10, 301)
        Me.chkWorkNIMEDA.Name = "chkWorkNIMEDA"
        Me.chkWorkNIMEDA.Size = New System.Drawing.Size(143, 17)
        Me.chkWorkNIMEDA.TabIndex = 21
        Me.chkWorkNIMEDA.Text = "NIMEDA-Datei erzeugen"
        Me.chkWorkNIMEDA.UseVisualStyleBackColor = True
        '
        'chkWorkPunktdaten
        '
        Me.chkWorkPunktdaten.AutoSize = True
        Me.chkWorkPunktdaten.Location = New System.Drawing.Point(8, 324)
        Me.chkWorkPunktdaten.Name = "chkWorkPunktdaten"
        Me.chkWorkPunktdaten.Size = New System.Drawing.Size(137, 17)
        Me.chkWorkPunktdaten.TabIndex = 20
        Me.chkWorkPunktdaten.Text = "Punktdaten verwenden"
        Me.chkWorkPunktdaten.UseVisualStyleBackColor = True
        '
        'chkWorkFehler
        '
        Me.chkWorkFehler.Location = New System.Drawing.Point(10, 258)
        Me.chkWorkFehler.Name = "chkWorkFehler"
        Me.chkWorkFehler.Size = New System.Drawing.Size(168, 37)
        Me.chkWorkFehler.TabIndex = 19
        Me.chkWorkFehler.Text = "Testauswertung bis zur Genauigkeitsbetrachtung"
        Me.chkWorkFehler.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Protokolle:"
        '
        'chkProtAll
        '
        Me.chkProtAll.AutoSize = True
        Me.chkProtAll.Checked = True
        Me.chkProtAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtAll.Location = New System.Drawing.Point(83, 226)
        Me.chkProtAll.Name = "chkProtAll"
        Me.chkProtAll.Size = New System.Drawing.Size(76, 17)
        Me.chkProtAll.TabIndex = 17
        Me.chkProtAll.Text = "vollständig"
        Me.chkProtAll.UseVisualStyleBackColor = True
        '
        'chkProtFehlerVerb
        '
        Me.chkProtFehlerVerb.AutoSize = True
        Me.chkProtFehlerVerb.Checked = True
        Me.chkProtFehlerVerb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtFehlerVerb.Location = New System.Drawing.Point(83, 188)
        Me.chkProtFehlerVerb.Name = "chkProtFehlerVerb"
        Me.chkProtFehlerVerb.Size = New System.Drawing.Size(194, 17)
        Me.chkProtFehlerVerb.TabIndex = 16
        Me.chkProtFehlerVerb.Text = "Genauigkeitsbetrachtung (bereinigt)"
        Me.chkProtFehlerVerb.UseVisualStyleBackColor = True
        '
        'chkProtLINIV
        '
        Me.chkProtLINIV.AutoSize = True
        Me.chkProtLINIV.Checked = True
        Me.chkProtLINIV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtLINIV.Location = New System.Drawing.Point(83, 173)
        Me.chkProtLINIV.Name = "chkProtLINIV"
        Me.chkProtLINIV.Size = New System.Drawing.Size(109, 17)
        Me.chkProtLINIV.TabIndex = 15
        Me.chkProtLINIV.Text = "LINIV-Umsetzung"
        Me.chkProtLINIV.UseVisualStyleBackColor = True
        '
        'chkProtHP
        '
        Me.chkProtHP.AutoSize = True
        Me.chkProtHP.Checked = True
        Me.chkProtHP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtHP.Location = New System.Drawing.Point(83, 159)
        Me.chkProtHP.Name = "chkProtHP"
        Me.chkProtHP.Size = New System.Drawing.Size(132, 17)
        Me.chkProtHP.TabIndex = 14
        Me.chkProtHP.Text = "Hilfspunkteleminierung"
        Me.chkProtHP.UseVisualStyleBackColor = True
        '
        'chkProtKorr
        '
        Me.chkProtKorr.AutoSize = True
        Me.chkProtKorr.Checked = True
        Me.chkProtKorr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtKorr.Location = New System.Drawing.Point(83, 144)
        Me.chkProtKorr.Name = "chkProtKorr"
        Me.chkProtKorr.Size = New System.Drawing.Size(86, 17)
        Me.chkProtKorr.TabIndex = 13
        Me.chkProtKorr.Text = "Korrektionen"
        Me.chkProtKorr.UseVisualStyleBackColor = True
        '
        'chkProtKal
        '
        Me.chkProtKal.AutoSize = True
        Me.chkProtKal.Checked = True
        Me.chkProtKal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtKal.Location = New System.Drawing.Point(83, 129)
        Me.chkProtKal.Name = "chkProtKal"
        Me.chkProtKal.Size = New System.Drawing.Size(90, 17)
        Me.chkProtKal.TabIndex = 12
        Me.chkProtKal.Text = "Kalibrierdaten"
        Me.chkProtKal.UseVisualStyleBackColor = True
        '
        'chkProtFehler
        '
        Me.chkProtFehler.AutoSize = True
        Me.chkProtFehler.Checked = True
        Me.chkProtFehler.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtFehler.Location = New System.Drawing.Point(83, 114)
        Me.chkProtFehler.Name = "chkProtFehler"
        Me.chkProtFehler.Size = New System.Drawing.Size(201, 17)
        Me.chkProtFehler.TabIndex = 11
        Me.chkProtFehler.Text = "Genauigkeitsbetrachtung (Rohdaten)"
        Me.chkProtFehler.UseVisualStyleBackColor = True
        '
        'chkProtHinRueck
        '
        Me.chkProtHinRueck.AutoSize = True
        Me.chkProtHinRueck.Checked = True
        Me.chkProtHinRueck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtHinRueck.Location = New System.Drawing.Point(83, 99)
        Me.chkProtHinRueck.Name = "chkProtHinRueck"
        Me.chkProtHinRueck.Size = New System.Drawing.Size(117, 17)
        Me.chkProtHinRueck.TabIndex = 10
        Me.chkProtHinRueck.Text = "gemittelte Strecken"
        Me.chkProtHinRueck.UseVisualStyleBackColor = True
        '
        'chkProtEinzel
        '
        Me.chkProtEinzel.AutoSize = True
        Me.chkProtEinzel.Checked = True
        Me.chkProtEinzel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProtEinzel.Location = New System.Drawing.Point(83, 84)
        Me.chkProtEinzel.Name = "chkProtEinzel"
        Me.chkProtEinzel.Size = New System.Drawing.Size(95, 17)
        Me.chkProtEinzel.TabIndex = 9
        Me.chkProtEinzel.Text = "Einzelstrecken"
        Me.chkProtEinzel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Auftraggeber:"
        '
        'cbAuftraggeber
        '
        Me.cbAuftraggeber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAuftraggeber.FormattingEnabled = True
        Me.cbAuftraggeber.Location = New System.Drawing.Point(83, 31)
        Me.cbAuftraggeber.Name = "cbAuftraggeber"
        Me.cbAuftraggeber.Size = New System.Drawing.Size(285, 21)
        Me.cbAuftraggeber.TabIndex = 2
        '
        'grpFiles
        '
        Me.grpFiles.Controls.Add(Me.txtFilePunkte)
        Me.grpFiles.Controls.Add(Me.cmdFilePunkte)
        Me.grpFiles.Controls.Add(Me.Label4)
        Me.grpFiles.Controls.Add(Me.txtFileProt)
        Me.grpFiles.Controls.Add(Me.cmdFileProt)
        Me.grpFiles.Controls.Add(Me.Label9)
        Me.grpFiles.Controls.Add(Me.txtFileNIMEDA)
        Me.grpFiles.Controls.Add(Me.cmdFileNIMEDA)
        Me.grpFiles.Controls.Add(Me.Label8)
        Me.grpFiles.Controls.Add(Me.txtFileLINIV)
        Me.grpFiles.Controls.Add(Me.cmdFileLINIV)
        Me.grpFiles.Controls.Add(Me.Label7)
        Me.grpFiles.Controls.Add(Me.txtFileZWIRN)
        Me.grpFiles.Controls.Add(Me.cmdFileZWIRN)
        Me.grpFiles.Controls.Add(Me.Label3)
        Me.grpFiles.Location = New System.Drawing.Point(3, 144)
        Me.grpFiles.Name = "grpFiles"
        Me.grpFiles.Size = New System.Drawing.Size(376, 320)
        Me.grpFiles.TabIndex = 1
        Me.grpFiles.TabStop = False
        Me.grpFiles.Text = "Dateien"
        '
        'txtFilePunkte
        '
        Me.txtFilePunkte.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilePunkte.Location = New System.Drawing.Point(23, 262)
        Me.txtFilePunkte.Name = "txtFilePunkte"
        Me.txtFilePunkte.Size = New System.Drawing.Size(308, 20)
        Me.txtFilePunkte.TabIndex = 37
        '
        'cmdFilePunkte
        '
        Me.cmdFilePunkte.Image = CType(resources.GetObject("cmdFilePunkte.Image"), System.Drawing.Image)
        Me.cmdFilePunkte.Location = New System.Drawing.Point(331, 262)
        Me.cmdFilePunkte.Name = "cmdFilePunkte"
        Me.cmdFilePunkte.Size = New System.Drawing.Size(25, 20)
        Me.cmdFilePunkte.TabIndex = 39
        Me.cmdFilePunkte.UseCompatibleTextRendering = True
        Me.cmdFilePunkte.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Punktdatei"
        '
        'txtFileProt
        '
        Me.txtFileProt.BackColor = System.Drawing.SystemColors.Control
        Me.txtFileProt.Location = New System.Drawing.Point(23, 212)
        Me.txtFileProt.Name = "txtFileProt"
        Me.txtFileProt.ReadOnly = True
        Me.txtFileProt.Size = New System.Drawing.Size(308, 20)
        Me.txtFileProt.TabIndex = 34
        '
        'cmdFileProt
        '
        Me.cmdFileProt.Image = CType(resources.GetObject("cmdFileProt.Image"), System.Drawing.Image)
        Me.cmdFileProt.Location = New System.Drawing.Point(331, 212)
        Me.cmdFileProt.Name = "cmdFileProt"
        Me.cmdFileProt.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileProt.TabIndex = 36
        Me.cmdFileProt.UseCompatibleTextRendering = True
        Me.cmdFileProt.UseVisualStyleBackColor = True
        Me.cmdFileProt.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 196)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Protokolldatei"
        '
        'txtFileNIMEDA
        '
        Me.txtFileNIMEDA.BackColor = System.Drawing.SystemColors.Control
        Me.txtFileNIMEDA.Location = New System.Drawing.Point(23, 159)
        Me.txtFileNIMEDA.Name = "txtFileNIMEDA"
        Me.txtFileNIMEDA.ReadOnly = True
        Me.txtFileNIMEDA.Size = New System.Drawing.Size(308, 20)
        Me.txtFileNIMEDA.TabIndex = 31
        '
        'cmdFileNIMEDA
        '
        Me.cmdFileNIMEDA.Image = CType(resources.GetObject("cmdFileNIMEDA.Image"), System.Drawing.Image)
        Me.cmdFileNIMEDA.Location = New System.Drawing.Point(331, 159)
        Me.cmdFileNIMEDA.Name = "cmdFileNIMEDA"
        Me.cmdFileNIMEDA.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileNIMEDA.TabIndex = 33
        Me.cmdFileNIMEDA.UseCompatibleTextRendering = True
        Me.cmdFileNIMEDA.UseVisualStyleBackColor = True
        Me.cmdFileNIMEDA.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Ausgabedatei NIMEDA"
        '
        'txtFileLINIV
        '
        Me.txtFileLINIV.BackColor = System.Drawing.SystemColors.Control
        Me.txtFileLINIV.Location = New System.Drawing.Point(23, 107)
        Me.txtFileLINIV.Name = "txtFileLINIV"
        Me.txtFileLINIV.ReadOnly = True
        Me.txtFileLINIV.Size = New System.Drawing.Size(308, 20)
        Me.txtFileLINIV.TabIndex = 28
        '
        'cmdFileLINIV
        '
        Me.cmdFileLINIV.Image = CType(resources.GetObject("cmdFileLINIV.Image"), System.Drawing.Image)
        Me.cmdFileLINIV.Location = New System.Drawing.Point(331, 107)
        Me.cmdFileLINIV.Name = "cmdFileLINIV"
        Me.cmdFileLINIV.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileLINIV.TabIndex = 30
        Me.cmdFileLINIV.UseCompatibleTextRendering = True
        Me.cmdFileLINIV.UseVisualStyleBackColor = True
        Me.cmdFileLINIV.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Ausgabedatei LINIV"
        '
        'txtFileZWIRN
        '
        Me.txtFileZWIRN.BackColor = System.Drawing.SystemColors.Control
        Me.txtFileZWIRN.Location = New System.Drawing.Point(23, 56)
        Me.txtFileZWIRN.Name = "txtFileZWIRN"
        Me.txtFileZWIRN.ReadOnly = True
        Me.txtFileZWIRN.Size = New System.Drawing.Size(308, 20)
        Me.txtFileZWIRN.TabIndex = 25
        '
        'cmdFileZWIRN
        '
        Me.cmdFileZWIRN.Image = CType(resources.GetObject("cmdFileZWIRN.Image"), System.Drawing.Image)
        Me.cmdFileZWIRN.Location = New System.Drawing.Point(331, 56)
        Me.cmdFileZWIRN.Name = "cmdFileZWIRN"
        Me.cmdFileZWIRN.Size = New System.Drawing.Size(25, 20)
        Me.cmdFileZWIRN.TabIndex = 27
        Me.cmdFileZWIRN.UseCompatibleTextRendering = True
        Me.cmdFileZWIRN.UseVisualStyleBackColor = True
        Me.cmdFileZWIRN.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Eingabedatei ZWIRN"
        '
        'grpProjekt
        '
        Me.grpProjekt.Controls.Add(Me.txtProjekt)
        Me.grpProjekt.Location = New System.Drawing.Point(3, 81)
        Me.grpProjekt.Name = "grpProjekt"
        Me.grpProjekt.Size = New System.Drawing.Size(376, 57)
        Me.grpProjekt.TabIndex = 2
        Me.grpProjekt.TabStop = False
        Me.grpProjekt.Text = "Verfahren"
        '
        'txtProjekt
        '
        Me.txtProjekt.Location = New System.Drawing.Point(23, 19)
        Me.txtProjekt.Name = "txtProjekt"
        Me.txtProjekt.ReadOnly = True
        Me.txtProjekt.Size = New System.Drawing.Size(308, 20)
        Me.txtProjekt.TabIndex = 0
        '
        'FileDiaOpen
        '
        Me.FileDiaOpen.FileName = "Datei auswählen"
        '
        'panFrame
        '
        Me.panFrame.Controls.Add(Me.lblDHHN)
        Me.panFrame.Controls.Add(Me.Label10)
        Me.panFrame.Controls.Add(Me.Label6)
        Me.panFrame.Controls.Add(Me.grpProjekt)
        Me.panFrame.Controls.Add(Me.grpOptions)
        Me.panFrame.Controls.Add(Me.grpFiles)
        Me.panFrame.Location = New System.Drawing.Point(12, 12)
        Me.panFrame.Name = "panFrame"
        Me.panFrame.Size = New System.Drawing.Size(810, 474)
        Me.panFrame.TabIndex = 3
        '
        'lblDHHN
        '
        Me.lblDHHN.AutoSize = True
        Me.lblDHHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDHHN.ForeColor = System.Drawing.Color.Red
        Me.lblDHHN.Location = New System.Drawing.Point(422, 16)
        Me.lblDHHN.Name = "lblDHHN"
        Me.lblDHHN.Size = New System.Drawing.Size(62, 16)
        Me.lblDHHN.TabIndex = 20
        Me.lblDHHN.Text = "(DHHN)"
        Me.lblDHHN.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(302, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(224, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Zwischenverarbeitung roher Nivellementdaten"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(349, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 24)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "ZWIRN"
        '
        'frmEditProjekt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 498)
        Me.Controls.Add(Me.panFrame)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditProjekt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditProjekt"
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.grpFiles.ResumeLayout(False)
        Me.grpFiles.PerformLayout()
        Me.grpProjekt.ResumeLayout(False)
        Me.grpProjekt.PerformLayout()
        Me.panFrame.ResumeLayout(False)
        Me.panFrame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cbAuftraggeber As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkProtAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtFehlerVerb As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtLINIV As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtHP As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtKorr As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtKal As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtFehler As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtHinRueck As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtEinzel As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkPunktdaten As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkFehler As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkLINIVSort As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkLINIV As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkNIMEDA As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorkkal As System.Windows.Forms.CheckBox
    Friend WithEvents lblKorr As System.Windows.Forms.Label
    Friend WithEvents cbKorrSt As System.Windows.Forms.ComboBox
    Friend WithEvents OptFehler3 As System.Windows.Forms.RadioButton
    Friend WithEvents optFehler2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptFehler1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblZS As System.Windows.Forms.Label
    Friend WithEvents grpFiles As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilePunkte As System.Windows.Forms.TextBox
    Friend WithEvents cmdFilePunkte As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFileProt As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileProt As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFileNIMEDA As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileNIMEDA As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFileLINIV As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileLINIV As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFileZWIRN As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileZWIRN As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpProjekt As System.Windows.Forms.GroupBox
    Friend WithEvents txtProjekt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FileDiaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panFrame As System.Windows.Forms.Panel
    Friend WithEvents chkProtHeader As System.Windows.Forms.CheckBox
    Friend WithEvents lblDHHN As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label6 As Label
End Class
