<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class APZuwMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(APZuwMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.toolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.errPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.panMain = New System.Windows.Forms.Panel()
        Me.panKUInv = New System.Windows.Forms.SplitContainer()
        Me.tbPCName = New System.Windows.Forms.TextBox()
        Me.cmdVerwaltung = New System.Windows.Forms.Button()
        Me.cmsVerwaltung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAP = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdLoadAlle = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox1 = New ISH.DataGridFilterBox()
        Me.dgArbeitsplatz = New ISH.ISH_DataGridView()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ArbeitsplatzAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdSaveDT = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.tbKlappe = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbRKVID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFirstLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUncutLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.hlp = New ISH.BLL.ISHHelpProvider()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.panKUInv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panKUInv.Panel1.SuspendLayout()
        Me.panKUInv.SuspendLayout()
        Me.cmsVerwaltung.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.dgArbeitsplatz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolTipMain
        '
        Me.toolTipMain.AutoPopDelay = 5000
        Me.toolTipMain.InitialDelay = 300
        Me.toolTipMain.ReshowDelay = 100
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "Web Link"
        Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        '
        'errPro
        '
        Me.errPro.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errPro.ContainerControl = Me
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.BackColor = System.Drawing.Color.Transparent
        Me.panMain.Controls.Add(Me.panKUInv)
        Me.panMain.Location = New System.Drawing.Point(7, 66)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(948, 365)
        Me.panMain.TabIndex = 6
        '
        'panKUInv
        '
        Me.panKUInv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panKUInv.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panKUInv.IsSplitterFixed = True
        Me.panKUInv.Location = New System.Drawing.Point(0, 0)
        Me.panKUInv.Name = "panKUInv"
        Me.panKUInv.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panKUInv.Panel1
        '
        Me.panKUInv.Panel1.Controls.Add(Me.tbPCName)
        Me.panKUInv.Panel1.Controls.Add(Me.cmdVerwaltung)
        Me.panKUInv.Panel1.Controls.Add(Me.cmdLoadAlle)
        Me.panKUInv.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.panKUInv.Panel1.Controls.Add(Me.Panel1)
        Me.panKUInv.Panel1.Controls.Add(Me.cmdSaveDT)
        Me.panKUInv.Panel1.Controls.Add(Me.dgArbeitsplatz)
        Me.panKUInv.Panel1.Controls.Add(Me.cmdSave)
        Me.panKUInv.Panel1.Controls.Add(Me.tbKlappe)
        Me.panKUInv.Panel1.Controls.Add(Me.Label3)
        Me.panKUInv.Panel1.Controls.Add(Me.Label2)
        Me.panKUInv.Panel1.Controls.Add(Me.lbRKVID)
        Me.panKUInv.Panel1.Controls.Add(Me.Label1)
        Me.panKUInv.Panel2Collapsed = True
        Me.panKUInv.Size = New System.Drawing.Size(948, 365)
        Me.panKUInv.SplitterDistance = 25
        Me.panKUInv.TabIndex = 2
        '
        'tbPCName
        '
        Me.tbPCName.Location = New System.Drawing.Point(239, 33)
        Me.tbPCName.MaxLength = 250
        Me.tbPCName.Name = "tbPCName"
        Me.tbPCName.Size = New System.Drawing.Size(149, 20)
        Me.tbPCName.TabIndex = 1
        '
        'cmdVerwaltung
        '
        Me.cmdVerwaltung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdVerwaltung.ContextMenuStrip = Me.cmsVerwaltung
        Me.cmdVerwaltung.Location = New System.Drawing.Point(865, 3)
        Me.cmdVerwaltung.Name = "cmdVerwaltung"
        Me.cmdVerwaltung.Size = New System.Drawing.Size(75, 23)
        Me.cmdVerwaltung.TabIndex = 73
        Me.cmdVerwaltung.Text = "Verwaltung"
        Me.cmdVerwaltung.UseVisualStyleBackColor = True
        '
        'cmsVerwaltung
        '
        Me.cmsVerwaltung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAP})
        Me.cmsVerwaltung.Name = "cmsVerwaltung"
        Me.cmsVerwaltung.Size = New System.Drawing.Size(319, 26)
        '
        'cmnuAP
        '
        Me.cmnuAP.Name = "cmnuAP"
        Me.cmnuAP.Size = New System.Drawing.Size(318, 22)
        Me.cmnuAP.Text = "Überprüfung nicht mehr gültiger Arbeitsplätze"
        '
        'cmdLoadAlle
        '
        Me.cmdLoadAlle.Image = CType(resources.GetObject("cmdLoadAlle.Image"), System.Drawing.Image)
        Me.cmdLoadAlle.Location = New System.Drawing.Point(12, 31)
        Me.cmdLoadAlle.Name = "cmdLoadAlle"
        Me.cmdLoadAlle.Size = New System.Drawing.Size(29, 23)
        Me.cmdLoadAlle.TabIndex = 72
        Me.cmdLoadAlle.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.DataGridFilterBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbAnzahl)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(557, 31)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(383, 23)
        Me.FlowLayoutPanel1.TabIndex = 71
        '
        'DataGridFilterBox1
        '
        Me.DataGridFilterBox1.Datagrid = Me.dgArbeitsplatz
        Me.DataGridFilterBox1.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox1.FilterDelay = 250
        Me.DataGridFilterBox1.FilterLabel = Me.lbAnzahl
        Me.DataGridFilterBox1.FilterPrefix = Nothing
        Me.DataGridFilterBox1.FilterPrefixOr = False
        Me.DataGridFilterBox1.Location = New System.Drawing.Point(186, 0)
        Me.DataGridFilterBox1.ManualFilter = Nothing
        Me.DataGridFilterBox1.ManualFilterOr = False
        Me.DataGridFilterBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox1.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox1.Name = "DataGridFilterBox1"
        Me.DataGridFilterBox1.SetFiltertext = ""
        Me.DataGridFilterBox1.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox1.TabIndex = 0
        '
        'dgArbeitsplatz
        '
        Me.dgArbeitsplatz.AllowUserToAddRows = False
        Me.dgArbeitsplatz.AllowUserToDeleteRows = False
        Me.dgArbeitsplatz.AllowUserToResizeRows = False
        Me.dgArbeitsplatz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgArbeitsplatz.BackgroundColor = System.Drawing.Color.White
        Me.dgArbeitsplatz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgArbeitsplatz.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgArbeitsplatz.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgArbeitsplatz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgArbeitsplatz.ContextMenuStrip = Me.cms
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle1.ForeColor = ISH.ISH_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle1.SelectionBackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgArbeitsplatz.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgArbeitsplatz.EnableHeadersVisualStyles = False
        Me.dgArbeitsplatz.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgArbeitsplatz.GridColor = System.Drawing.Color.White
        Me.dgArbeitsplatz.Location = New System.Drawing.Point(12, 66)
        Me.dgArbeitsplatz.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgArbeitsplatz.MultiSelect = False
        Me.dgArbeitsplatz.Name = "dgArbeitsplatz"
        Me.dgArbeitsplatz.RowHeadersVisible = False
        Me.dgArbeitsplatz.RowHeadersWidth = 25
        Me.dgArbeitsplatz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgArbeitsplatz.ShowEditingIcon = False
        Me.dgArbeitsplatz.Size = New System.Drawing.Size(928, 270)
        Me.dgArbeitsplatz.TabIndex = 3
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArbeitsplatzAnzeigenToolStripMenuItem})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(187, 26)
        '
        'ArbeitsplatzAnzeigenToolStripMenuItem
        '
        Me.ArbeitsplatzAnzeigenToolStripMenuItem.Name = "ArbeitsplatzAnzeigenToolStripMenuItem"
        Me.ArbeitsplatzAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ArbeitsplatzAnzeigenToolStripMenuItem.Text = "Arbeitsplatz anzeigen"
        '
        'lbAnzahl
        '
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(67, 5)
        Me.lbAnzahl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.Size = New System.Drawing.Size(116, 13)
        Me.lbAnzahl.TabIndex = 71
        Me.lbAnzahl.Text = "keine Daten gefunden!"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(12, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(928, 3)
        Me.Panel1.TabIndex = 69
        '
        'cmdSaveDT
        '
        Me.cmdSaveDT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveDT.Enabled = False
        Me.cmdSaveDT.Image = CType(resources.GetObject("cmdSaveDT.Image"), System.Drawing.Image)
        Me.cmdSaveDT.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveDT.Location = New System.Drawing.Point(859, 339)
        Me.cmdSaveDT.Name = "cmdSaveDT"
        Me.cmdSaveDT.Size = New System.Drawing.Size(81, 23)
        Me.cmdSaveDT.TabIndex = 4
        Me.cmdSaveDT.Text = "Speichern"
        Me.cmdSaveDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSaveDT.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(394, 30)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(81, 23)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'tbKlappe
        '
        Me.tbKlappe.BackColor = System.Drawing.SystemColors.Window
        Me.tbKlappe.Enabled = False
        Me.tbKlappe.Location = New System.Drawing.Point(91, 33)
        Me.tbKlappe.Name = "tbKlappe"
        Me.tbKlappe.Size = New System.Drawing.Size(84, 20)
        Me.tbKlappe.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(181, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "PC-Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(45, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Klappe"
        '
        'lbRKVID
        '
        Me.lbRKVID.AutoSize = True
        Me.lbRKVID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRKVID.Location = New System.Drawing.Point(142, 8)
        Me.lbRKVID.Name = "lbRKVID"
        Me.lbRKVID.Size = New System.Drawing.Size(55, 13)
        Me.lbRKVID.TabIndex = 21
        Me.lbRKVID.Text = "lbRKVID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "ausgewählter Arbeitsplatz"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(198, 22)
        Me.mnuNew.Text = "Neu..."
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = CType(resources.GetObject("mnuDelete.Image"), System.Drawing.Image)
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(198, 22)
        Me.mnuDelete.Text = "Löschen"
        '
        'KopierenToolStripMenuItem
        '
        Me.KopierenToolStripMenuItem.Image = CType(resources.GetObject("KopierenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.KopierenToolStripMenuItem.Name = "KopierenToolStripMenuItem"
        Me.KopierenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.KopierenToolStripMenuItem.Text = "Kopieren"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(198, 22)
        Me.mnuSelectAll.Text = "Alle wählen"
        '
        'mnuDeselectAll
        '
        Me.mnuDeselectAll.Name = "mnuDeselectAll"
        Me.mnuDeselectAll.Size = New System.Drawing.Size(198, 22)
        Me.mnuDeselectAll.Text = "Keine wählen"
        '
        'mnuInvert
        '
        Me.mnuInvert.Name = "mnuInvert"
        Me.mnuInvert.Size = New System.Drawing.Size(198, 22)
        Me.mnuInvert.Text = "Auswahl umkehren"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFirstLine
        '
        Me.mnuFirstLine.Name = "mnuFirstLine"
        Me.mnuFirstLine.Size = New System.Drawing.Size(198, 22)
        Me.mnuFirstLine.Text = "Erste Zeile"
        '
        'mnuLastLine
        '
        Me.mnuLastLine.Name = "mnuLastLine"
        Me.mnuLastLine.Size = New System.Drawing.Size(198, 22)
        Me.mnuLastLine.Text = "Letzte Zeile"
        '
        'mnuUncutLines
        '
        Me.mnuUncutLines.Name = "mnuUncutLines"
        Me.mnuUncutLines.Size = New System.Drawing.Size(198, 22)
        Me.mnuUncutLines.Text = "Zeilensperren aufheben"
        '
        'panTop
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(962, 60)
        Me.panTop.TabIndex = 7
        '
        'APZuwMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.panMain)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "APZuwMain"
        Me.Size = New System.Drawing.Size(962, 434)
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panKUInv.Panel1.ResumeLayout(False)
        Me.panKUInv.Panel1.PerformLayout()
        CType(Me.panKUInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panKUInv.ResumeLayout(False)
        Me.cmsVerwaltung.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.dgArbeitsplatz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents toolTipMain As ToolTip
    Friend WithEvents errPro As ErrorProvider
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents panMain As Panel
    Friend WithEvents panTop As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents panKUInv As SplitContainer
    Friend WithEvents mnuNew As ToolStripMenuItem
    Friend WithEvents mnuDelete As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
    Friend WithEvents mnuDeselectAll As ToolStripMenuItem
    Friend WithEvents mnuInvert As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuFirstLine As ToolStripMenuItem
    Friend WithEvents mnuLastLine As ToolStripMenuItem
    Friend WithEvents mnuUncutLines As ToolStripMenuItem
    Friend WithEvents KopierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents lbRKVID As Label
    Friend WithEvents tbKlappe As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdSave As Button
    Friend WithEvents dgArbeitsplatz As ISH.ISH_DataGridView
    Friend WithEvents cmdSaveDT As Button
    Friend WithEvents cms As ContextMenuStrip
    Friend WithEvents ArbeitsplatzAnzeigenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents DataGridFilterBox1 As ISH.DataGridFilterBox
    Friend WithEvents lbAnzahl As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdLoadAlle As Button
    Friend WithEvents cmdVerwaltung As System.Windows.Forms.Button
    Friend WithEvents cmsVerwaltung As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbPCName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents hlp As ISH.BLL.ISHHelpProvider
End Class
