<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEintrag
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEintrag))
        Me.grpTyp = New System.Windows.Forms.GroupBox
        Me.rdbProgrammGroup = New System.Windows.Forms.RadioButton
        Me.rdbServiceGroup = New System.Windows.Forms.RadioButton
        Me.rdbTrennzeichen = New System.Windows.Forms.RadioButton
        Me.rdbProgramm = New System.Windows.Forms.RadioButton
        Me.rdbService = New System.Windows.Forms.RadioButton
        Me.btnSave = New System.Windows.Forms.Button
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lblMeldung = New System.Windows.Forms.Label
        Me.lblBezeichnung = New System.Windows.Forms.Label
        Me.lblBefehl = New System.Windows.Forms.Label
        Me.txtBezeichnung = New System.Windows.Forms.TextBox
        Me.txtBefehl = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpTyp.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpTyp
        '
        Me.grpTyp.Controls.Add(Me.rdbProgrammGroup)
        Me.grpTyp.Controls.Add(Me.rdbServiceGroup)
        Me.grpTyp.Controls.Add(Me.rdbTrennzeichen)
        Me.grpTyp.Controls.Add(Me.rdbProgramm)
        Me.grpTyp.Controls.Add(Me.rdbService)
        Me.grpTyp.Location = New System.Drawing.Point(12, 12)
        Me.grpTyp.Name = "grpTyp"
        Me.grpTyp.Size = New System.Drawing.Size(178, 167)
        Me.grpTyp.TabIndex = 0
        Me.grpTyp.TabStop = False
        Me.grpTyp.Text = "Typ"
        '
        'rdbProgrammGroup
        '
        Me.rdbProgrammGroup.AutoSize = True
        Me.rdbProgrammGroup.Location = New System.Drawing.Point(28, 51)
        Me.rdbProgrammGroup.Name = "rdbProgrammGroup"
        Me.rdbProgrammGroup.Size = New System.Drawing.Size(110, 17)
        Me.rdbProgrammGroup.TabIndex = 4
        Me.rdbProgrammGroup.TabStop = True
        Me.rdbProgrammGroup.Text = "Programm Gruppe"
        Me.rdbProgrammGroup.UseVisualStyleBackColor = True
        '
        'rdbServiceGroup
        '
        Me.rdbServiceGroup.AutoSize = True
        Me.rdbServiceGroup.Location = New System.Drawing.Point(28, 99)
        Me.rdbServiceGroup.Name = "rdbServiceGroup"
        Me.rdbServiceGroup.Size = New System.Drawing.Size(99, 17)
        Me.rdbServiceGroup.TabIndex = 3
        Me.rdbServiceGroup.TabStop = True
        Me.rdbServiceGroup.Text = "Service Gruppe"
        Me.rdbServiceGroup.UseVisualStyleBackColor = True
        '
        'rdbTrennzeichen
        '
        Me.rdbTrennzeichen.AutoSize = True
        Me.rdbTrennzeichen.Location = New System.Drawing.Point(28, 122)
        Me.rdbTrennzeichen.Name = "rdbTrennzeichen"
        Me.rdbTrennzeichen.Size = New System.Drawing.Size(90, 17)
        Me.rdbTrennzeichen.TabIndex = 2
        Me.rdbTrennzeichen.TabStop = True
        Me.rdbTrennzeichen.Text = "Trennzeichen"
        Me.rdbTrennzeichen.UseVisualStyleBackColor = True
        '
        'rdbProgramm
        '
        Me.rdbProgramm.AutoSize = True
        Me.rdbProgramm.Location = New System.Drawing.Point(28, 28)
        Me.rdbProgramm.Name = "rdbProgramm"
        Me.rdbProgramm.Size = New System.Drawing.Size(72, 17)
        Me.rdbProgramm.TabIndex = 1
        Me.rdbProgramm.TabStop = True
        Me.rdbProgramm.Text = "Programm"
        Me.rdbProgramm.UseVisualStyleBackColor = True
        '
        'rdbService
        '
        Me.rdbService.AutoSize = True
        Me.rdbService.Location = New System.Drawing.Point(28, 74)
        Me.rdbService.Name = "rdbService"
        Me.rdbService.Size = New System.Drawing.Size(61, 17)
        Me.rdbService.TabIndex = 0
        Me.rdbService.TabStop = True
        Me.rdbService.Text = "Service"
        Me.rdbService.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Image = Global.MyStarter24.My.Resources.Resources.fam_disk
        Me.btnSave.Location = New System.Drawing.Point(550, 188)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(26, 26)
        Me.btnSave.TabIndex = 2
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.btnSelect)
        Me.grpDetail.Controls.Add(Me.lblMeldung)
        Me.grpDetail.Controls.Add(Me.lblBezeichnung)
        Me.grpDetail.Controls.Add(Me.lblBefehl)
        Me.grpDetail.Controls.Add(Me.txtBezeichnung)
        Me.grpDetail.Controls.Add(Me.txtBefehl)
        Me.grpDetail.Location = New System.Drawing.Point(206, 12)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(370, 167)
        Me.grpDetail.TabIndex = 1
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "Details"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(329, 33)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(25, 20)
        Me.btnSelect.TabIndex = 5
        Me.btnSelect.Text = "..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'lblMeldung
        '
        Me.lblMeldung.AutoSize = True
        Me.lblMeldung.Location = New System.Drawing.Point(22, 99)
        Me.lblMeldung.Name = "lblMeldung"
        Me.lblMeldung.Size = New System.Drawing.Size(48, 13)
        Me.lblMeldung.TabIndex = 4
        Me.lblMeldung.Text = "Meldung"
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.AutoSize = True
        Me.lblBezeichnung.Location = New System.Drawing.Point(22, 62)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Size = New System.Drawing.Size(69, 13)
        Me.lblBezeichnung.TabIndex = 3
        Me.lblBezeichnung.Text = "Bezeichnung"
        '
        'lblBefehl
        '
        Me.lblBefehl.AutoSize = True
        Me.lblBefehl.Location = New System.Drawing.Point(22, 36)
        Me.lblBefehl.Name = "lblBefehl"
        Me.lblBefehl.Size = New System.Drawing.Size(37, 13)
        Me.lblBefehl.TabIndex = 2
        Me.lblBefehl.Text = "Befehl"
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.Location = New System.Drawing.Point(102, 59)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(202, 20)
        Me.txtBezeichnung.TabIndex = 1
        '
        'txtBefehl
        '
        Me.txtBefehl.Location = New System.Drawing.Point(102, 33)
        Me.txtBefehl.Name = "txtBefehl"
        Me.txtBefehl.Size = New System.Drawing.Size(202, 20)
        Me.txtBefehl.TabIndex = 0
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(27, 78)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Trennzeichen"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(27, 55)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(72, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Programm"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(27, 32)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Service"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnCancel
        '
        Me.btnCancel.Image = Global.MyStarter24.My.Resources.Resources.fam_cross
        Me.btnCancel.Location = New System.Drawing.Point(518, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(26, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmEintrag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 223)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpDetail)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpTyp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEintrag"
        Me.Text = "Eintrag"
        Me.grpTyp.ResumeLayout(False)
        Me.grpTyp.PerformLayout()
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTyp As System.Windows.Forms.GroupBox
    Friend WithEvents rdbTrennzeichen As System.Windows.Forms.RadioButton
    Friend WithEvents rdbProgramm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbService As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents lblBefehl As System.Windows.Forms.Label
    Friend WithEvents txtBezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents txtBefehl As System.Windows.Forms.TextBox
    Friend WithEvents lblMeldung As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rdbServiceGroup As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rdbProgrammGroup As System.Windows.Forms.RadioButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
