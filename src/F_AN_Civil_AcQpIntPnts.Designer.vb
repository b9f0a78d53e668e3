<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AN_Civil_AcQpIntPnts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_AN_Civil_AcQpIntPnts))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.COMB_CivilAchsen = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TTMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.COMB_QpLinGruppen = New System.Windows.Forms.ComboBox()
        Me.COMB_LaengenSchnitte = New System.Windows.Forms.ComboBox()
        Me.TXT_NumberOfDecimalplacesCoords = New System.Windows.Forms.TextBox()
        Me.TXT_NumberOfDecimalplacesHeight = New System.Windows.Forms.TextBox()
        Me.TXT_DecimalSeparator = New System.Windows.Forms.TextBox()
        Me.TXT_AsciiExportFieldSep = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TXT_HelpInfo = New System.Windows.Forms.TextBox()
        Me.StatBar = New System.Windows.Forms.StatusStrip()
        Me.StatBar_ProductName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_ModuleName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_Activity = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_ProductVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_Copyright = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CMD_Export = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DGV_Points = New System.Windows.Forms.DataGridView()
        Me.QPName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Station = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rechts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Hoch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Hoehe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Export = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatBar.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.DGV_Points, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.COMB_CivilAchsen)
        Me.Panel1.Location = New System.Drawing.Point(49, 1)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 20)
        Me.Panel1.TabIndex = 6
        '
        'COMB_CivilAchsen
        '
        Me.COMB_CivilAchsen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.COMB_CivilAchsen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_CivilAchsen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_CivilAchsen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_CivilAchsen.FormattingEnabled = True
        Me.COMB_CivilAchsen.IntegralHeight = False
        Me.COMB_CivilAchsen.ItemHeight = 13
        Me.COMB_CivilAchsen.Items.AddRange(New Object() {"allgemein", "Symbole", "Signatur", "Bemassung", "Geländemodell", "Profile/Schnitte", "Verkehr", "Verkehr - Datenbankinterface"})
        Me.COMB_CivilAchsen.Location = New System.Drawing.Point(0, 0)
        Me.COMB_CivilAchsen.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_CivilAchsen.Name = "COMB_CivilAchsen"
        Me.COMB_CivilAchsen.Size = New System.Drawing.Size(531, 21)
        Me.COMB_CivilAchsen.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_CivilAchsen, "Liste der in der aktuellen Zeichnung vorhandenen Achsen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "Die gewünschte auswählen, damit darunter die zuge-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "hörigen Querprofilliniengruppen angezeigt werden.")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 14)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Achsen:"
        '
        'COMB_QpLinGruppen
        '
        Me.COMB_QpLinGruppen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.COMB_QpLinGruppen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_QpLinGruppen.Enabled = False
        Me.COMB_QpLinGruppen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_QpLinGruppen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_QpLinGruppen.FormattingEnabled = True
        Me.COMB_QpLinGruppen.IntegralHeight = False
        Me.COMB_QpLinGruppen.ItemHeight = 13
        Me.COMB_QpLinGruppen.Items.AddRange(New Object() {"allgemein", "Symbole", "Signatur", "Bemassung", "Geländemodell", "Profile/Schnitte", "Verkehr", "Verkehr - Datenbankinterface"})
        Me.COMB_QpLinGruppen.Location = New System.Drawing.Point(0, 0)
        Me.COMB_QpLinGruppen.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_QpLinGruppen.Name = "COMB_QpLinGruppen"
        Me.COMB_QpLinGruppen.Size = New System.Drawing.Size(433, 21)
        Me.COMB_QpLinGruppen.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_QpLinGruppen, "Liste der Querprofillinien-Gruppen, die der Achse zugeordnet sind")
        '
        'COMB_LaengenSchnitte
        '
        Me.COMB_LaengenSchnitte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.COMB_LaengenSchnitte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_LaengenSchnitte.Enabled = False
        Me.COMB_LaengenSchnitte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_LaengenSchnitte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_LaengenSchnitte.FormattingEnabled = True
        Me.COMB_LaengenSchnitte.IntegralHeight = False
        Me.COMB_LaengenSchnitte.ItemHeight = 13
        Me.COMB_LaengenSchnitte.Items.AddRange(New Object() {"allgemein", "Symbole", "Signatur", "Bemassung", "Geländemodell", "Profile/Schnitte", "Verkehr", "Verkehr - Datenbankinterface"})
        Me.COMB_LaengenSchnitte.Location = New System.Drawing.Point(0, 0)
        Me.COMB_LaengenSchnitte.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_LaengenSchnitte.Name = "COMB_LaengenSchnitte"
        Me.COMB_LaengenSchnitte.Size = New System.Drawing.Size(433, 21)
        Me.COMB_LaengenSchnitte.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_LaengenSchnitte, "Liste der Querprofillinien-Gruppen, die der Achse zugeordnet sind")
        '
        'TXT_NumberOfDecimalplacesCoords
        '
        Me.TXT_NumberOfDecimalplacesCoords.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_NumberOfDecimalplacesCoords.Location = New System.Drawing.Point(147, 67)
        Me.TXT_NumberOfDecimalplacesCoords.Name = "TXT_NumberOfDecimalplacesCoords"
        Me.TXT_NumberOfDecimalplacesCoords.Size = New System.Drawing.Size(37, 20)
        Me.TXT_NumberOfDecimalplacesCoords.TabIndex = 14
        Me.TXT_NumberOfDecimalplacesCoords.Text = "4"
        Me.TXT_NumberOfDecimalplacesCoords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTMain.SetToolTip(Me.TXT_NumberOfDecimalplacesCoords, "Anzahl der Dezimalstellen - Koordinaten")
        '
        'TXT_NumberOfDecimalplacesHeight
        '
        Me.TXT_NumberOfDecimalplacesHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_NumberOfDecimalplacesHeight.Location = New System.Drawing.Point(240, 67)
        Me.TXT_NumberOfDecimalplacesHeight.Name = "TXT_NumberOfDecimalplacesHeight"
        Me.TXT_NumberOfDecimalplacesHeight.Size = New System.Drawing.Size(37, 20)
        Me.TXT_NumberOfDecimalplacesHeight.TabIndex = 16
        Me.TXT_NumberOfDecimalplacesHeight.Text = "2"
        Me.TXT_NumberOfDecimalplacesHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTMain.SetToolTip(Me.TXT_NumberOfDecimalplacesHeight, "Anzahl der Dezimalstellen - Höhen")
        '
        'TXT_DecimalSeparator
        '
        Me.TXT_DecimalSeparator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DecimalSeparator.Location = New System.Drawing.Point(390, 67)
        Me.TXT_DecimalSeparator.Name = "TXT_DecimalSeparator"
        Me.TXT_DecimalSeparator.Size = New System.Drawing.Size(20, 20)
        Me.TXT_DecimalSeparator.TabIndex = 18
        Me.TXT_DecimalSeparator.Text = ","
        Me.TXT_DecimalSeparator.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TTMain.SetToolTip(Me.TXT_DecimalSeparator, "Dezimaltrennzeichen")
        '
        'TXT_AsciiExportFieldSep
        '
        Me.TXT_AsciiExportFieldSep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_AsciiExportFieldSep.Location = New System.Drawing.Point(178, 1)
        Me.TXT_AsciiExportFieldSep.Name = "TXT_AsciiExportFieldSep"
        Me.TXT_AsciiExportFieldSep.Size = New System.Drawing.Size(20, 20)
        Me.TXT_AsciiExportFieldSep.TabIndex = 20
        Me.TXT_AsciiExportFieldSep.Text = ";"
        Me.TXT_AsciiExportFieldSep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TTMain.SetToolTip(Me.TXT_AsciiExportFieldSep, "Spaltentrennzeichen in ASCII-Datei")
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TXT_HelpInfo)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 359)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(584, 84)
        Me.Panel2.TabIndex = 8
        '
        'TXT_HelpInfo
        '
        Me.TXT_HelpInfo.BackColor = System.Drawing.SystemColors.Info
        Me.TXT_HelpInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXT_HelpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TXT_HelpInfo.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXT_HelpInfo.Location = New System.Drawing.Point(0, 0)
        Me.TXT_HelpInfo.Multiline = True
        Me.TXT_HelpInfo.Name = "TXT_HelpInfo"
        Me.TXT_HelpInfo.ReadOnly = True
        Me.TXT_HelpInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_HelpInfo.Size = New System.Drawing.Size(582, 82)
        Me.TXT_HelpInfo.TabIndex = 1000
        Me.TXT_HelpInfo.TabStop = False
        Me.TXT_HelpInfo.Text = resources.GetString("TXT_HelpInfo.Text")
        '
        'StatBar
        '
        Me.StatBar.AllowMerge = False
        Me.StatBar.Enabled = False
        Me.StatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatBar_ProductName, Me.StatBar_ModuleName, Me.StatBar_Activity, Me.StatBar_ProductVersion, Me.StatBar_Copyright})
        Me.StatBar.Location = New System.Drawing.Point(0, 443)
        Me.StatBar.Name = "StatBar"
        Me.StatBar.Size = New System.Drawing.Size(584, 22)
        Me.StatBar.TabIndex = 9
        '
        'StatBar_ProductName
        '
        Me.StatBar_ProductName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBar_ProductName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatBar_ProductName.Name = "StatBar_ProductName"
        Me.StatBar_ProductName.Size = New System.Drawing.Size(4, 17)
        '
        'StatBar_ModuleName
        '
        Me.StatBar_ModuleName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBar_ModuleName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatBar_ModuleName.Name = "StatBar_ModuleName"
        Me.StatBar_ModuleName.Size = New System.Drawing.Size(4, 17)
        '
        'StatBar_Activity
        '
        Me.StatBar_Activity.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBar_Activity.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatBar_Activity.Name = "StatBar_Activity"
        Me.StatBar_Activity.Size = New System.Drawing.Size(557, 17)
        Me.StatBar_Activity.Spring = True
        '
        'StatBar_ProductVersion
        '
        Me.StatBar_ProductVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBar_ProductVersion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatBar_ProductVersion.Name = "StatBar_ProductVersion"
        Me.StatBar_ProductVersion.Size = New System.Drawing.Size(4, 17)
        '
        'StatBar_Copyright
        '
        Me.StatBar_Copyright.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatBar_Copyright.Name = "StatBar_Copyright"
        Me.StatBar_Copyright.Size = New System.Drawing.Size(0, 17)
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 356)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(584, 3)
        Me.Splitter1.TabIndex = 10
        Me.Splitter1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Controls.Add(Me.TXT_DecimalSeparator)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.TXT_NumberOfDecimalplacesHeight)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.TXT_NumberOfDecimalplacesCoords)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.DGV_Points)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(584, 356)
        Me.Panel3.TabIndex = 11
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.CMD_Export)
        Me.Panel6.Controls.Add(Me.TXT_AsciiExportFieldSep)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Location = New System.Drawing.Point(2, 328)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(578, 24)
        Me.Panel6.TabIndex = 19
        '
        'CMD_Export
        '
        Me.CMD_Export.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_Export.Enabled = False
        Me.CMD_Export.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CMD_Export.Location = New System.Drawing.Point(237, 1)
        Me.CMD_Export.Name = "CMD_Export"
        Me.CMD_Export.Size = New System.Drawing.Size(339, 20)
        Me.CMD_Export.TabIndex = 21
        Me.CMD_Export.Text = "E x p o r t"
        Me.CMD_Export.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(181, 14)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "ASCII-Export Spaltentrennzeichen:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(295, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 14)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Dezimaltrennung:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(195, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 14)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Höhen:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(252, 14)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Dezimalstellen Koordinaten:"
        '
        'DGV_Points
        '
        Me.DGV_Points.AllowUserToAddRows = False
        Me.DGV_Points.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Points.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Points.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.QPName, Me.Station, Me.Rechts, Me.Hoch, Me.Hoehe, Me.Export})
        Me.DGV_Points.Location = New System.Drawing.Point(2, 90)
        Me.DGV_Points.Name = "DGV_Points"
        Me.DGV_Points.RowHeadersVisible = False
        Me.DGV_Points.RowTemplate.Height = 19
        Me.DGV_Points.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGV_Points.Size = New System.Drawing.Size(578, 235)
        Me.DGV_Points.TabIndex = 12
        '
        'QPName
        '
        Me.QPName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.QPName.HeaderText = "QPName"
        Me.QPName.MinimumWidth = 120
        Me.QPName.Name = "QPName"
        Me.QPName.ReadOnly = True
        '
        'Station
        '
        Me.Station.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Station.DefaultCellStyle = DataGridViewCellStyle1
        Me.Station.HeaderText = "Station"
        Me.Station.MinimumWidth = 100
        Me.Station.Name = "Station"
        Me.Station.ReadOnly = True
        Me.Station.ToolTipText = "Station auf Achse"
        '
        'Rechts
        '
        Me.Rechts.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Rechts.DefaultCellStyle = DataGridViewCellStyle2
        Me.Rechts.HeaderText = "Rechts"
        Me.Rechts.MinimumWidth = 100
        Me.Rechts.Name = "Rechts"
        Me.Rechts.ReadOnly = True
        Me.Rechts.ToolTipText = "Rechtswert"
        '
        'Hoch
        '
        Me.Hoch.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Hoch.DefaultCellStyle = DataGridViewCellStyle3
        Me.Hoch.HeaderText = "Hoch"
        Me.Hoch.MinimumWidth = 100
        Me.Hoch.Name = "Hoch"
        Me.Hoch.ReadOnly = True
        Me.Hoch.ToolTipText = "Hochwert"
        '
        'Hoehe
        '
        Me.Hoehe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Hoehe.DefaultCellStyle = DataGridViewCellStyle4
        Me.Hoehe.HeaderText = "Höhe"
        Me.Hoehe.MinimumWidth = 50
        Me.Hoehe.Name = "Hoehe"
        Me.Hoehe.ReadOnly = True
        Me.Hoehe.ToolTipText = "Höhe aus Längenschnitt"
        Me.Hoehe.Width = 58
        '
        'Export
        '
        Me.Export.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Export.HeaderText = ""
        Me.Export.Name = "Export"
        Me.Export.Width = 20
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.COMB_LaengenSchnitte)
        Me.Panel5.Location = New System.Drawing.Point(147, 45)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(434, 20)
        Me.Panel5.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(252, 14)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Längenschnitte:"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.COMB_QpLinGruppen)
        Me.Panel4.Location = New System.Drawing.Point(147, 23)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(434, 20)
        Me.Panel4.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Querprofilliniengruppen:"
        '
        'F_AN_Civil_AcQpIntPnts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 465)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(600, 200)
        Me.Name = "F_AN_Civil_AcQpIntPnts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Civil_AcQpIntPnts"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatBar.ResumeLayout(False)
        Me.StatBar.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.DGV_Points, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents COMB_CivilAchsen As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TTMain As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents StatBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatBar_ProductName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ModuleName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Copyright As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ProductVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Activity As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TXT_HelpInfo As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents COMB_QpLinGruppen As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents COMB_LaengenSchnitte As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DGV_Points As System.Windows.Forms.DataGridView
    Friend WithEvents TXT_NumberOfDecimalplacesCoords As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TXT_NumberOfDecimalplacesHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents QPName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Station As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rechts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Hoch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Hoehe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Export As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TXT_DecimalSeparator As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TXT_AsciiExportFieldSep As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CMD_Export As System.Windows.Forms.Button
End Class
