<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AN_Civil_M3WithinPoly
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_AN_Civil_M3WithinPoly))
        Me.StatBar = New System.Windows.Forms.StatusStrip
        Me.StatBar_ProductName = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_ModuleName = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_Activity = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_ProductVersion = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_Copyright = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TXT_HelpInfo = New System.Windows.Forms.TextBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TXT_AttFill_DecPlaces = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.COMB_AttName_Abtrag = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.COMB_AttName_Netto = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.COMB_AttName_Auftrag = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.COMB_BlockNames = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.COMB_LayerNames = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.CMD_Start = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.COMB_DgmNames = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TTMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatBar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatBar
        '
        Me.StatBar.AllowMerge = False
        Me.StatBar.Enabled = False
        Me.StatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatBar_ProductName, Me.StatBar_ModuleName, Me.StatBar_Activity, Me.StatBar_ProductVersion, Me.StatBar_Copyright})
        Me.StatBar.Location = New System.Drawing.Point(0, 353)
        Me.StatBar.Name = "StatBar"
        Me.StatBar.Size = New System.Drawing.Size(609, 22)
        Me.StatBar.TabIndex = 10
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
        Me.StatBar_Activity.Size = New System.Drawing.Size(582, 17)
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
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TXT_HelpInfo)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 178)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(609, 175)
        Me.Panel2.TabIndex = 11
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
        Me.TXT_HelpInfo.Size = New System.Drawing.Size(607, 173)
        Me.TXT_HelpInfo.TabIndex = 1000
        Me.TXT_HelpInfo.TabStop = False
        Me.TXT_HelpInfo.Text = resources.GetString("TXT_HelpInfo.Text")
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 175)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(609, 3)
        Me.Splitter1.TabIndex = 12
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TXT_AttFill_DecPlaces)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(609, 175)
        Me.Panel1.TabIndex = 13
        '
        'TXT_AttFill_DecPlaces
        '
        Me.TXT_AttFill_DecPlaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_AttFill_DecPlaces.Location = New System.Drawing.Point(231, 104)
        Me.TXT_AttFill_DecPlaces.Name = "TXT_AttFill_DecPlaces"
        Me.TXT_AttFill_DecPlaces.Size = New System.Drawing.Size(20, 20)
        Me.TXT_AttFill_DecPlaces.TabIndex = 20
        Me.TXT_AttFill_DecPlaces.Text = "2"
        Me.TXT_AttFill_DecPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TTMain.SetToolTip(Me.TXT_AttFill_DecPlaces, "Anzahl der Dezimalstellen für die Kubaturangaben")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(309, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 14)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Abtrag:"
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.COMB_AttName_Abtrag)
        Me.Panel9.Location = New System.Drawing.Point(360, 102)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(246, 20)
        Me.Panel9.TabIndex = 30
        '
        'COMB_AttName_Abtrag
        '
        Me.COMB_AttName_Abtrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_AttName_Abtrag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_AttName_Abtrag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_AttName_Abtrag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_AttName_Abtrag.FormattingEnabled = True
        Me.COMB_AttName_Abtrag.IntegralHeight = False
        Me.COMB_AttName_Abtrag.ItemHeight = 13
        Me.COMB_AttName_Abtrag.Location = New System.Drawing.Point(0, 0)
        Me.COMB_AttName_Abtrag.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_AttName_Abtrag.Name = "COMB_AttName_Abtrag"
        Me.COMB_AttName_Abtrag.Size = New System.Drawing.Size(244, 21)
        Me.COMB_AttName_Abtrag.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_AttName_Abtrag, "Attribut innerhalb des Blocks auswählen, in welchem der " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wert für Abtrag ein" & _
                "getragen werden soll")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(309, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 14)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "netto:"
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.COMB_AttName_Netto)
        Me.Panel8.Location = New System.Drawing.Point(360, 124)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(246, 20)
        Me.Panel8.TabIndex = 28
        '
        'COMB_AttName_Netto
        '
        Me.COMB_AttName_Netto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_AttName_Netto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_AttName_Netto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_AttName_Netto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_AttName_Netto.FormattingEnabled = True
        Me.COMB_AttName_Netto.IntegralHeight = False
        Me.COMB_AttName_Netto.ItemHeight = 13
        Me.COMB_AttName_Netto.Location = New System.Drawing.Point(0, 0)
        Me.COMB_AttName_Netto.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_AttName_Netto.Name = "COMB_AttName_Netto"
        Me.COMB_AttName_Netto.Size = New System.Drawing.Size(244, 21)
        Me.COMB_AttName_Netto.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_AttName_Netto, "Attribut innerhalb des Blocks auswählen, in welchem der " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wert für Netto einge" & _
                "tragen werden soll")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(309, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 14)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Auftrag:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(147, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 14)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Attributsfüllung:"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.COMB_AttName_Auftrag)
        Me.Panel7.Location = New System.Drawing.Point(360, 80)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(246, 20)
        Me.Panel7.TabIndex = 25
        '
        'COMB_AttName_Auftrag
        '
        Me.COMB_AttName_Auftrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_AttName_Auftrag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_AttName_Auftrag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_AttName_Auftrag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_AttName_Auftrag.FormattingEnabled = True
        Me.COMB_AttName_Auftrag.IntegralHeight = False
        Me.COMB_AttName_Auftrag.ItemHeight = 13
        Me.COMB_AttName_Auftrag.Location = New System.Drawing.Point(0, 0)
        Me.COMB_AttName_Auftrag.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_AttName_Auftrag.Name = "COMB_AttName_Auftrag"
        Me.COMB_AttName_Auftrag.Size = New System.Drawing.Size(244, 21)
        Me.COMB_AttName_Auftrag.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_AttName_Auftrag, "Attribut innerhalb des Blocks auswählen, in welchem der " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wert für Auftrag einge" & _
                "tragen werden soll")
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.COMB_BlockNames)
        Me.Panel5.Location = New System.Drawing.Point(150, 58)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(456, 20)
        Me.Panel5.TabIndex = 23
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
        Me.COMB_BlockNames.Size = New System.Drawing.Size(454, 21)
        Me.COMB_BlockNames.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_BlockNames, "Blockname angeben, der die ermittelten Werte darstellen soll")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(252, 14)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Beschriftungsblock:"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.COMB_LayerNames)
        Me.Panel3.Location = New System.Drawing.Point(150, 26)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(456, 20)
        Me.Panel3.TabIndex = 21
        '
        'COMB_LayerNames
        '
        Me.COMB_LayerNames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_LayerNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_LayerNames.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_LayerNames.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_LayerNames.FormattingEnabled = True
        Me.COMB_LayerNames.IntegralHeight = False
        Me.COMB_LayerNames.ItemHeight = 13
        Me.COMB_LayerNames.Location = New System.Drawing.Point(0, 0)
        Me.COMB_LayerNames.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_LayerNames.Name = "COMB_LayerNames"
        Me.COMB_LayerNames.Size = New System.Drawing.Size(454, 21)
        Me.COMB_LayerNames.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_LayerNames, "Layername angeben, auf welchem die Begrenzungspolylinien liegen")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(252, 14)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Polylinien-Layer:"
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.CMD_Start)
        Me.Panel6.Location = New System.Drawing.Point(2, 148)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(604, 24)
        Me.Panel6.TabIndex = 20
        '
        'CMD_Start
        '
        Me.CMD_Start.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_Start.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CMD_Start.Location = New System.Drawing.Point(237, 1)
        Me.CMD_Start.Name = "CMD_Start"
        Me.CMD_Start.Size = New System.Drawing.Size(365, 20)
        Me.CMD_Start.TabIndex = 21
        Me.CMD_Start.Text = "S t a r t"
        Me.CMD_Start.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.COMB_DgmNames)
        Me.Panel4.Location = New System.Drawing.Point(150, 4)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(456, 20)
        Me.Panel4.TabIndex = 10
        '
        'COMB_DgmNames
        '
        Me.COMB_DgmNames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_DgmNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_DgmNames.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_DgmNames.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMB_DgmNames.FormattingEnabled = True
        Me.COMB_DgmNames.IntegralHeight = False
        Me.COMB_DgmNames.ItemHeight = 13
        Me.COMB_DgmNames.Location = New System.Drawing.Point(0, 0)
        Me.COMB_DgmNames.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.COMB_DgmNames.Name = "COMB_DgmNames"
        Me.COMB_DgmNames.Size = New System.Drawing.Size(454, 21)
        Me.COMB_DgmNames.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_DgmNames, "Auszuwertendes DGM (trianguliertes MengenDGM) wählen")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 14)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Trianguliertes Mengen-DGM:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(148, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 14)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Dezimalstellen:"
        '
        'F_AN_Civil_M3WithinPoly
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(609, 375)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatBar)
        Me.Name = "F_AN_Civil_M3WithinPoly"
        Me.Text = "Civil_M3WithinPoly"
        Me.StatBar.ResumeLayout(False)
        Me.StatBar.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatBar_ProductName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ModuleName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Activity As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ProductVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Copyright As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TXT_HelpInfo As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents COMB_DgmNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TTMain As System.Windows.Forms.ToolTip
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CMD_Start As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents COMB_LayerNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents COMB_AttName_Abtrag As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents COMB_AttName_Netto As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents COMB_AttName_Auftrag As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents COMB_BlockNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TXT_AttFill_DecPlaces As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
