<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AN_Civil_AcQpLabelCreate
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_AN_Civil_AcQpLabelCreate))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.COMB_CivilAchsen = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TTMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.COMB_QpLinGruppen = New System.Windows.Forms.ComboBox
        Me.COMB_CivilDGMs = New System.Windows.Forms.ComboBox
        Me.TXT_DistOffset = New System.Windows.Forms.TextBox
        Me.COMB_BlockNames = New System.Windows.Forms.ComboBox
        Me.COMB_AttName_Hoehe = New System.Windows.Forms.ComboBox
        Me.TXT_AttHoeheDecPlaces = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TXT_HelpInfo = New System.Windows.Forms.TextBox
        Me.StatBar = New System.Windows.Forms.StatusStrip
        Me.StatBar_ProductName = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_ModuleName = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_Activity = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_ProductVersion = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_Copyright = New System.Windows.Forms.ToolStripStatusLabel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.CHK_LabelOnBreaklineIntersections = New System.Windows.Forms.CheckBox
        Me.CHK_LabelOnVertizes = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CHK_LabelOnInterval = New System.Windows.Forms.CheckBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.CMD_Start = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatBar.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.COMB_CivilAchsen)
        Me.Panel1.Location = New System.Drawing.Point(144, 21)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(431, 20)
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
        Me.COMB_CivilAchsen.Size = New System.Drawing.Size(430, 21)
        Me.COMB_CivilAchsen.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_CivilAchsen, "Liste der in der aktuellen Zeichnung vorhandenen Achsen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die gewü" & _
                "nschte auswählen, damit darunter die zuge-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "hörigen Querprofilliniengruppen angezeigt werden.")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 25)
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
        Me.COMB_QpLinGruppen.Size = New System.Drawing.Size(430, 21)
        Me.COMB_QpLinGruppen.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_QpLinGruppen, "Liste der Querprofillinien-Gruppen, die der Achse zugeordnet sind")
        '
        'COMB_CivilDGMs
        '
        Me.COMB_CivilDGMs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.COMB_CivilDGMs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_CivilDGMs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_CivilDGMs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_CivilDGMs.FormattingEnabled = True
        Me.COMB_CivilDGMs.IntegralHeight = False
        Me.COMB_CivilDGMs.ItemHeight = 13
        Me.COMB_CivilDGMs.Items.AddRange(New Object() {"allgemein", "Symbole", "Signatur", "Bemassung", "Geländemodell", "Profile/Schnitte", "Verkehr", "Verkehr - Datenbankinterface"})
        Me.COMB_CivilDGMs.Location = New System.Drawing.Point(0, 0)
        Me.COMB_CivilDGMs.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_CivilDGMs.Name = "COMB_CivilDGMs"
        Me.COMB_CivilDGMs.Size = New System.Drawing.Size(430, 21)
        Me.COMB_CivilDGMs.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_CivilDGMs, "DGM, aus welchem die Höhen und bei bedarf die Bruchkanten " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "auszulesen sind.")
        '
        'TXT_DistOffset
        '
        Me.TXT_DistOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DistOffset.Location = New System.Drawing.Point(364, 19)
        Me.TXT_DistOffset.Name = "TXT_DistOffset"
        Me.TXT_DistOffset.Size = New System.Drawing.Size(37, 20)
        Me.TXT_DistOffset.TabIndex = 16
        Me.TXT_DistOffset.Text = "5,0"
        Me.TXT_DistOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTMain.SetToolTip(Me.TXT_DistOffset, "Versatzabstand der Achse zur Ermittlung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "der Schnittpunkte Achse/QP-Linien")
        '
        'COMB_BlockNames
        '
        Me.COMB_BlockNames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_BlockNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_BlockNames.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_BlockNames.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_BlockNames.FormattingEnabled = True
        Me.COMB_BlockNames.IntegralHeight = False
        Me.COMB_BlockNames.ItemHeight = 13
        Me.COMB_BlockNames.Location = New System.Drawing.Point(0, 0)
        Me.COMB_BlockNames.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_BlockNames.Name = "COMB_BlockNames"
        Me.COMB_BlockNames.Size = New System.Drawing.Size(429, 21)
        Me.COMB_BlockNames.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_BlockNames, "Blockname angeben, der die ermittelten Höhen darstellen soll")
        '
        'COMB_AttName_Hoehe
        '
        Me.COMB_AttName_Hoehe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_AttName_Hoehe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_AttName_Hoehe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_AttName_Hoehe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_AttName_Hoehe.FormattingEnabled = True
        Me.COMB_AttName_Hoehe.IntegralHeight = False
        Me.COMB_AttName_Hoehe.ItemHeight = 13
        Me.COMB_AttName_Hoehe.Location = New System.Drawing.Point(0, 0)
        Me.COMB_AttName_Hoehe.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_AttName_Hoehe.Name = "COMB_AttName_Hoehe"
        Me.COMB_AttName_Hoehe.Size = New System.Drawing.Size(331, 21)
        Me.COMB_AttName_Hoehe.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_AttName_Hoehe, "Attribut innerhalb des Blocks auswählen, in welchem der " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wert für die Höhe eingetragen werden soll")
        '
        'TXT_AttHoeheDecPlaces
        '
        Me.TXT_AttHoeheDecPlaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_AttHoeheDecPlaces.Location = New System.Drawing.Point(546, 41)
        Me.TXT_AttHoeheDecPlaces.Name = "TXT_AttHoeheDecPlaces"
        Me.TXT_AttHoeheDecPlaces.Size = New System.Drawing.Size(29, 20)
        Me.TXT_AttHoeheDecPlaces.TabIndex = 30
        Me.TXT_AttHoeheDecPlaces.Text = "2"
        Me.TXT_AttHoeheDecPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTMain.SetToolTip(Me.TXT_AttHoeheDecPlaces, "Anzahl der Dezimalstellen - Höhenangabe")
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TXT_HelpInfo)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 277)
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
        Me.StatBar.Location = New System.Drawing.Point(0, 361)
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
        Me.Splitter1.Location = New System.Drawing.Point(0, 274)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(584, 3)
        Me.Splitter1.TabIndex = 10
        Me.Splitter1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(584, 274)
        Me.Panel3.TabIndex = 11
        '
        'Panel11
        '
        Me.Panel11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Controls.Add(Me.Panel1)
        Me.Panel11.Controls.Add(Me.Label4)
        Me.Panel11.Controls.Add(Me.Panel7)
        Me.Panel11.Controls.Add(Me.Panel4)
        Me.Panel11.Controls.Add(Me.Label1)
        Me.Panel11.Controls.Add(Me.Label2)
        Me.Panel11.Location = New System.Drawing.Point(2, 2)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(578, 88)
        Me.Panel11.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(576, 18)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Quelldaten:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 14)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "DGM:"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.COMB_CivilDGMs)
        Me.Panel7.Location = New System.Drawing.Point(144, 65)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(431, 20)
        Me.Panel7.TabIndex = 21
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.COMB_QpLinGruppen)
        Me.Panel4.Location = New System.Drawing.Point(144, 43)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(431, 20)
        Me.Panel4.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Querprofilliniengruppen:"
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.TXT_AttHoeheDecPlaces)
        Me.Panel8.Controls.Add(Me.Panel10)
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Controls.Add(Me.Label5)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Location = New System.Drawing.Point(2, 177)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(578, 65)
        Me.Panel8.TabIndex = 23
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.COMB_AttName_Hoehe)
        Me.Panel10.Location = New System.Drawing.Point(212, 41)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(333, 20)
        Me.Panel10.TabIndex = 28
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.COMB_BlockNames)
        Me.Panel9.Location = New System.Drawing.Point(144, 19)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(431, 20)
        Me.Panel9.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(252, 14)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Blockname:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(576, 18)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Beschriftungs-Blockeinstellungen:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(276, 14)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Attribut für Höheneintrag / Dezimalstellen:"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.TXT_DistOffset)
        Me.Panel5.Controls.Add(Me.CHK_LabelOnBreaklineIntersections)
        Me.Panel5.Controls.Add(Me.CHK_LabelOnVertizes)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.CHK_LabelOnInterval)
        Me.Panel5.Location = New System.Drawing.Point(2, 93)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(578, 80)
        Me.Panel5.TabIndex = 20
        '
        'CHK_LabelOnBreaklineIntersections
        '
        Me.CHK_LabelOnBreaklineIntersections.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_LabelOnBreaklineIntersections.Location = New System.Drawing.Point(3, 59)
        Me.CHK_LabelOnBreaklineIntersections.Name = "CHK_LabelOnBreaklineIntersections"
        Me.CHK_LabelOnBreaklineIntersections.Size = New System.Drawing.Size(296, 18)
        Me.CHK_LabelOnBreaklineIntersections.TabIndex = 3
        Me.CHK_LabelOnBreaklineIntersections.Text = "an Schnittpunkten mit Bruchkanten"
        Me.CHK_LabelOnBreaklineIntersections.UseVisualStyleBackColor = True
        '
        'CHK_LabelOnVertizes
        '
        Me.CHK_LabelOnVertizes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_LabelOnVertizes.Location = New System.Drawing.Point(3, 40)
        Me.CHK_LabelOnVertizes.Name = "CHK_LabelOnVertizes"
        Me.CHK_LabelOnVertizes.Size = New System.Drawing.Size(296, 18)
        Me.CHK_LabelOnVertizes.TabIndex = 2
        Me.CHK_LabelOnVertizes.Text = "an Knickpunkten des Querprofils"
        Me.CHK_LabelOnVertizes.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(576, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Beschriftungen generieren:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CHK_LabelOnInterval
        '
        Me.CHK_LabelOnInterval.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_LabelOnInterval.Location = New System.Drawing.Point(3, 21)
        Me.CHK_LabelOnInterval.Name = "CHK_LabelOnInterval"
        Me.CHK_LabelOnInterval.Size = New System.Drawing.Size(355, 18)
        Me.CHK_LabelOnInterval.TabIndex = 0
        Me.CHK_LabelOnInterval.Text = "an regelmäßigen Versatzabständen von Achse          Versatzintervall:"
        Me.CHK_LabelOnInterval.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.CMD_Start)
        Me.Panel6.Location = New System.Drawing.Point(2, 246)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(578, 24)
        Me.Panel6.TabIndex = 19
        '
        'CMD_Start
        '
        Me.CMD_Start.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_Start.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CMD_Start.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CMD_Start.Location = New System.Drawing.Point(144, 1)
        Me.CMD_Start.Name = "CMD_Start"
        Me.CMD_Start.Size = New System.Drawing.Size(432, 20)
        Me.CMD_Start.TabIndex = 21
        Me.CMD_Start.Text = "S t a r t"
        Me.CMD_Start.UseVisualStyleBackColor = True
        '
        'F_AN_Civil_AcQpLabelCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 383)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(600, 200)
        Me.Name = "F_AN_Civil_AcQpLabelCreate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Civil_AcQpLabelCreate"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatBar.ResumeLayout(False)
        Me.StatBar.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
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
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CMD_Start As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CHK_LabelOnInterval As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents COMB_CivilDGMs As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CHK_LabelOnBreaklineIntersections As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LabelOnVertizes As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_DistOffset As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents COMB_BlockNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents COMB_AttName_Hoehe As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TXT_AttHoeheDecPlaces As System.Windows.Forms.TextBox
End Class
