<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AN_Civil_StyleObjects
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
        Me.StatBar = New System.Windows.Forms.StatusStrip()
        Me.StatBar_ProductName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_ModuleName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_Activity = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_ProductVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatBar_Copyright = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TREE_Styles = New System.Windows.Forms.TreeView()
        Me.CMD_Analyse = New System.Windows.Forms.Button()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.StatBar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatBar
        '
        Me.StatBar.AllowMerge = False
        Me.StatBar.Enabled = False
        Me.StatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatBar_ProductName, Me.StatBar_ModuleName, Me.StatBar_Activity, Me.StatBar_ProductVersion, Me.StatBar_Copyright})
        Me.StatBar.Location = New System.Drawing.Point(0, 395)
        Me.StatBar.Name = "StatBar"
        Me.StatBar.Size = New System.Drawing.Size(553, 22)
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
        Me.StatBar_Activity.Size = New System.Drawing.Size(526, 17)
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
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 272)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(553, 123)
        Me.Panel1.TabIndex = 11
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 269)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(553, 3)
        Me.Splitter1.TabIndex = 12
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TREE_Styles)
        Me.Panel2.Controls.Add(Me.CMD_Analyse)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(362, 269)
        Me.Panel2.TabIndex = 13
        '
        'TREE_Styles
        '
        Me.TREE_Styles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TREE_Styles.Location = New System.Drawing.Point(1, 23)
        Me.TREE_Styles.Name = "TREE_Styles"
        Me.TREE_Styles.Size = New System.Drawing.Size(357, 242)
        Me.TREE_Styles.TabIndex = 23
        '
        'CMD_Analyse
        '
        Me.CMD_Analyse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_Analyse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CMD_Analyse.Location = New System.Drawing.Point(1, 1)
        Me.CMD_Analyse.Name = "CMD_Analyse"
        Me.CMD_Analyse.Size = New System.Drawing.Size(357, 20)
        Me.CMD_Analyse.TabIndex = 22
        Me.CMD_Analyse.Text = "A n a l y s e"
        Me.CMD_Analyse.UseVisualStyleBackColor = True
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(362, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 269)
        Me.Splitter2.TabIndex = 14
        Me.Splitter2.TabStop = False
        '
        'F_AN_Civil_StyleObjects
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 417)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatBar)
        Me.Name = "F_AN_Civil_StyleObjects"
        Me.Text = "F_AN_Civil_StyleObjects"
        Me.StatBar.ResumeLayout(False)
        Me.StatBar.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatBar_ProductName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ModuleName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Activity As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_ProductVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatBar_Copyright As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TREE_Styles As System.Windows.Forms.TreeView
    Friend WithEvents CMD_Analyse As System.Windows.Forms.Button
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
End Class
