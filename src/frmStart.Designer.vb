<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStart))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsNotify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImageListI1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnverwerfen = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.llblWebpage = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxStartUP = New System.Windows.Forms.CheckBox()
        Me.tvListe = New System.Windows.Forms.TreeView()
        Me.cmsTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.msDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerwerfen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.msEinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebsite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTreeView.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.cmsNotify
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "MyStarter24"
        Me.NotifyIcon1.Visible = True
        '
        'cmsNotify
        '
        Me.cmsNotify.Name = "cmsNotify"
        Me.cmsNotify.Size = New System.Drawing.Size(61, 4)
        '
        'ImageListI1
        '
        Me.ImageListI1.ImageStream = CType(resources.GetObject("ImageListI1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListI1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListI1.Images.SetKeyName(0, "icoLogo")
        Me.ImageListI1.Images.SetKeyName(1, "icoStart")
        Me.ImageListI1.Images.SetKeyName(2, "icoStop")
        Me.ImageListI1.Images.SetKeyName(3, "prgGrp")
        Me.ImageListI1.Images.SetKeyName(4, "prg")
        Me.ImageListI1.Images.SetKeyName(5, "srvGrp")
        Me.ImageListI1.Images.SetKeyName(6, "srv")
        Me.ImageListI1.Images.SetKeyName(7, "tren")
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Image = My.Resources.Resources.fam_delete
        Me.btnDelete.Location = New System.Drawing.Point(153, 399)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(26, 26)
        Me.btnDelete.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Eintrag Löschen")
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Image = My.Resources.Resources.fam_add
        Me.btnNew.Location = New System.Drawing.Point(89, 399)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(26, 26)
        Me.btnNew.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnNew, "Neuer Eintrag")
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Image = My.Resources.Resources.fam_resultset_down
        Me.btnDown.Location = New System.Drawing.Point(57, 399)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(26, 26)
        Me.btnDown.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnDown, "Nach unten schieben")
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Image = My.Resources.Resources.fam_accept
        Me.btnClose.Location = New System.Drawing.Point(554, 399)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(26, 26)
        Me.btnClose.TabIndex = 10
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnClose, "Dieses Fenster schliessen")
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Image = My.Resources.Resources.page_edit
        Me.btnEdit.Location = New System.Drawing.Point(121, 399)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(26, 26)
        Me.btnEdit.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnEdit, "Eintrag Bearbeiten")
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnverwerfen
        '
        Me.btnverwerfen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnverwerfen.Image = My.Resources.Resources.fam_cross
        Me.btnverwerfen.Location = New System.Drawing.Point(490, 399)
        Me.btnverwerfen.Name = "btnverwerfen"
        Me.btnverwerfen.Size = New System.Drawing.Size(26, 26)
        Me.btnverwerfen.TabIndex = 12
        Me.btnverwerfen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnverwerfen, "Änderungen verwerfen")
        Me.btnverwerfen.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Image = My.Resources.Resources.fam_resultset_up
        Me.btnUp.Location = New System.Drawing.Point(26, 399)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(26, 26)
        Me.btnUp.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnUp, "Nach oben schieben")
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Image = My.Resources.Resources.fam_disk
        Me.btnSave.Location = New System.Drawing.Point(522, 399)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(26, 26)
        Me.btnSave.TabIndex = 7
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnSave, "Änderungen speichern")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 23)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "www.toolsite.example"
        '
        'llblWebpage
        '
        Me.llblWebpage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblWebpage.AutoSize = True
        Me.llblWebpage.Location = New System.Drawing.Point(529, 36)
        Me.llblWebpage.Name = "llblWebpage"
        Me.llblWebpage.Size = New System.Drawing.Size(54, 13)
        Me.llblWebpage.TabIndex = 15
        Me.llblWebpage.TabStop = True
        Me.llblWebpage.Text = "Webpage"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(216, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 16)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "this tool is freeware."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbxStartUP
        '
        Me.cbxStartUP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxStartUP.AutoSize = True
        Me.cbxStartUP.Location = New System.Drawing.Point(399, 376)
        Me.cbxStartUP.Name = "cbxStartUP"
        Me.cbxStartUP.Size = New System.Drawing.Size(181, 17)
        Me.cbxStartUP.TabIndex = 16
        Me.cbxStartUP.Text = "MyStarter24 mit Windows starten"
        Me.cbxStartUP.UseVisualStyleBackColor = True
        '
        'tvListe
        '
        Me.tvListe.AllowDrop = True
        Me.tvListe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvListe.FullRowSelect = True
        Me.tvListe.HideSelection = False
        Me.tvListe.ImageIndex = 0
        Me.tvListe.ImageList = Me.ImageListI1
        Me.tvListe.Location = New System.Drawing.Point(26, 62)
        Me.tvListe.Name = "tvListe"
        Me.tvListe.SelectedImageIndex = 0
        Me.tvListe.Size = New System.Drawing.Size(557, 308)
        Me.tvListe.ContextMenuStrip = Me.cmsTreeView
        Me.tvListe.TabIndex = 17
        '
        'cmsTreeView
        '
        Me.cmsTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBearbeiten, Me.mnuDelete})
        Me.cmsTreeView.Name = "cmsTreeView"
        Me.cmsTreeView.Size = New System.Drawing.Size(138, 48)
        '
        'mnuBearbeiten
        '
        Me.mnuBearbeiten.Name = "mnuBearbeiten"
        Me.mnuBearbeiten.Size = New System.Drawing.Size(137, 22)
        Me.mnuBearbeiten.Text = "Bearbeiten"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(137, 22)
        Me.mnuDelete.Text = "Löschen"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msDatei, Me.msEinstellungen, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(612, 24)
        Me.MenuStrip1.TabIndex = 19
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'msDatei
        '
        Me.msDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSpeichern, Me.mnuVerwerfen, Me.ToolStripSeparator1, Me.mnuClose, Me.ToolStripSeparator2, Me.mnuHide})
        Me.msDatei.Name = "msDatei"
        Me.msDatei.Size = New System.Drawing.Size(44, 20)
        Me.msDatei.Text = "Datei"
        '
        'mnuSpeichern
        '
        Me.mnuSpeichern.Name = "mnuSpeichern"
        Me.mnuSpeichern.Size = New System.Drawing.Size(135, 22)
        Me.mnuSpeichern.Text = "Speichern"
        '
        'mnuVerwerfen
        '
        Me.mnuVerwerfen.Name = "mnuVerwerfen"
        Me.mnuVerwerfen.Size = New System.Drawing.Size(135, 22)
        Me.mnuVerwerfen.Text = "Verwerfen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(132, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(135, 22)
        Me.mnuClose.Text = "Beenden"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(132, 6)
        '
        'mnuHide
        '
        Me.mnuHide.Name = "mnuHide"
        Me.mnuHide.Size = New System.Drawing.Size(135, 22)
        Me.mnuHide.Text = "Schiessen"
        '
        'msEinstellungen
        '
        Me.msEinstellungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOption})
        Me.msEinstellungen.Name = "msEinstellungen"
        Me.msEinstellungen.Size = New System.Drawing.Size(82, 20)
        Me.msEinstellungen.Text = "Einstellungen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebsite, Me.ToolStripSeparator3, Me.mnuUpdate})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'mnuWebsite
        '
        Me.mnuWebsite.Name = "mnuWebsite"
        Me.mnuWebsite.Size = New System.Drawing.Size(208, 22)
        Me.mnuWebsite.Text = "MyStarter24 im Web"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(205, 6)
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Name = "mnuUpdate"
        Me.mnuUpdate.Size = New System.Drawing.Size(208, 22)
        Me.mnuUpdate.Text = "MyStarter24 aktualisieren"
        '
        'mnuOption
        '
        Me.mnuOption.Name = "mnuOption"
        Me.mnuOption.Size = New System.Drawing.Size(152, 22)
        Me.mnuOption.Text = "Optionen"
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 437)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tvListe)
        Me.Controls.Add(Me.cbxStartUP)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.llblWebpage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnverwerfen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStart"
        Me.ShowInTaskbar = False
        Me.Text = "MyStarter24"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.cmsTreeView.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsNotify As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageListI1 As System.Windows.Forms.ImageList
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnverwerfen As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents llblWebpage As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxStartUP As System.Windows.Forms.CheckBox
    Friend WithEvents tvListe As System.Windows.Forms.TreeView
    Friend WithEvents cmsTreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents msDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVerwerfen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msEinstellungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOption As System.Windows.Forms.ToolStripMenuItem
End Class
