<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionen
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptionen))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpSprache = New System.Windows.Forms.GroupBox()
        Me.cboSprache = New System.Windows.Forms.ComboBox()
        Me.grpServiceGrp = New System.Windows.Forms.GroupBox()
        Me.rdbStarten = New System.Windows.Forms.RadioButton()
        Me.rdbStoppen = New System.Windows.Forms.RadioButton()
        Me.lblSrvGrpDesc = New System.Windows.Forms.Label()
        Me.grpSprache.SuspendLayout()
        Me.grpServiceGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Image = My.Resources.Resources.fam_accept
        Me.btnClose.Location = New System.Drawing.Point(451, 130)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(26, 26)
        Me.btnClose.TabIndex = 11
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnClose, "Dieses Fenster schliessen")
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpSprache
        '
        Me.grpSprache.Controls.Add(Me.cboSprache)
        Me.grpSprache.Location = New System.Drawing.Point(12, 12)
        Me.grpSprache.Name = "grpSprache"
        Me.grpSprache.Size = New System.Drawing.Size(200, 112)
        Me.grpSprache.TabIndex = 0
        Me.grpSprache.TabStop = False
        Me.grpSprache.Text = "Sprache"
        '
        'cboSprache
        '
        Me.cboSprache.FormattingEnabled = True
        Me.cboSprache.Location = New System.Drawing.Point(23, 31)
        Me.cboSprache.Name = "cboSprache"
        Me.cboSprache.Size = New System.Drawing.Size(158, 21)
        Me.cboSprache.TabIndex = 0
        '
        'grpServiceGrp
        '
        Me.grpServiceGrp.Controls.Add(Me.rdbStarten)
        Me.grpServiceGrp.Controls.Add(Me.rdbStoppen)
        Me.grpServiceGrp.Controls.Add(Me.lblSrvGrpDesc)
        Me.grpServiceGrp.Location = New System.Drawing.Point(218, 12)
        Me.grpServiceGrp.Name = "grpServiceGrp"
        Me.grpServiceGrp.Size = New System.Drawing.Size(259, 112)
        Me.grpServiceGrp.TabIndex = 0
        Me.grpServiceGrp.TabStop = False
        Me.grpServiceGrp.Text = "Service Gruppe"
        '
        'rdbStarten
        '
        Me.rdbStarten.AutoSize = True
        Me.rdbStarten.Location = New System.Drawing.Point(21, 84)
        Me.rdbStarten.Name = "rdbStarten"
        Me.rdbStarten.Size = New System.Drawing.Size(90, 17)
        Me.rdbStarten.TabIndex = 3
        Me.rdbStarten.TabStop = True
        Me.rdbStarten.Text = "RadioButton2"
        Me.rdbStarten.UseVisualStyleBackColor = True
        '
        'rdbStoppen
        '
        Me.rdbStoppen.AutoSize = True
        Me.rdbStoppen.Location = New System.Drawing.Point(21, 61)
        Me.rdbStoppen.Name = "rdbStoppen"
        Me.rdbStoppen.Size = New System.Drawing.Size(90, 17)
        Me.rdbStoppen.TabIndex = 2
        Me.rdbStoppen.TabStop = True
        Me.rdbStoppen.Text = "RadioButton1"
        Me.rdbStoppen.UseVisualStyleBackColor = True
        '
        'lblSrvGrpDesc
        '
        Me.lblSrvGrpDesc.Location = New System.Drawing.Point(18, 20)
        Me.lblSrvGrpDesc.Name = "lblSrvGrpDesc"
        Me.lblSrvGrpDesc.Size = New System.Drawing.Size(222, 38)
        Me.lblSrvGrpDesc.TabIndex = 1
        Me.lblSrvGrpDesc.Text = "..."
        '
        'frmOptionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(489, 163)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpServiceGrp)
        Me.Controls.Add(Me.grpSprache)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptionen"
        Me.Text = "frmOptionen"
        Me.grpSprache.ResumeLayout(False)
        Me.grpServiceGrp.ResumeLayout(False)
        Me.grpServiceGrp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpSprache As System.Windows.Forms.GroupBox
    Friend WithEvents grpServiceGrp As System.Windows.Forms.GroupBox
    Friend WithEvents cboSprache As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblSrvGrpDesc As System.Windows.Forms.Label
    Friend WithEvents rdbStarten As System.Windows.Forms.RadioButton
    Friend WithEvents rdbStoppen As System.Windows.Forms.RadioButton
End Class
