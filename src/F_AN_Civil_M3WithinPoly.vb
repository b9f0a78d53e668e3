''' <summary>
''' A form that collects the inputs for a volume evaluation and passes them to AN_getVolume. On load
''' it fills the terrain-model, layer and block drop-downs in that order, and each list is requested
''' only if the one before it succeeded. Any failure reports a message and disables the start button
''' in red. Choosing a block refills the three attribute drop-downs, and the start handler turns the
''' placeholder entry into an empty attribute name.
''' </summary>
Public Class F_AN_Civil_M3WithinPoly

    Private Sub F_AN_Civil_M3WithinPoly_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        fillStatBar()

        ' Dgm-Namen ermitteln
        Dim dgmNamesList As Generic.List(Of String) = AN_getDgmNames(True)
        ' Layer and block lists are requested only inside this branch, so a drawing without
        ' terrain models never reaches them.
        If Not dgmNamesList Is Nothing _
           AndAlso dgmNamesList.Count > 0 Then

            COMB_DgmNames.Items.AddRange(dgmNamesList.ToArray)
            COMB_DgmNames.SelectedIndex = 0

            ' Layernamen ermitteln
            Dim layerNamesList As Generic.List(Of String) = AN_getLayerNames()
            If Not layerNamesList Is Nothing Then

                COMB_LayerNames.Items.AddRange(layerNamesList.ToArray)
                COMB_LayerNames.SelectedIndex = 0

                ' Blocknamen ermitteln
                Dim BlockNamesList As Generic.List(Of String) = AN_getBlockNames(True)
                If Not BlockNamesList Is Nothing AndAlso BlockNamesList.Count > 0 Then

                    COMB_BlockNames.Items.AddRange(BlockNamesList.ToArray)
                    ' Setting the index raises COMB_BlockNames_SelectedIndexChanged, which fills
                    ' the attribute drop-downs for the first block.
                    COMB_BlockNames.SelectedIndex = 0

                Else
                    AN_SendMessage("Keine Blocknamen auswertbar, Abbruch", True)
                    CMD_Start.ForeColor = Color.Red
                    CMD_Start.Enabled = False
                End If
            Else
                AN_SendMessage("Keine Layernamen auswertbar, Abbruch", True)
                CMD_Start.ForeColor = Color.Red
                CMD_Start.Enabled = False
            End If
        Else
            AN_SendMessage("Keine Mengen-DGMs in aktueller Zeichnung erkannt, Abbruch", True)
            CMD_Start.ForeColor = Color.Red
            CMD_Start.Enabled = False
        End If

    End Sub
    Private Sub fillStatBar()

        StatBar_ProductName.Text = My.Application.Info.ProductName
        StatBar_ModuleName.Text = Me.Text
        StatBar_Copyright.Text = My.Application.Info.Copyright
        StatBar_ProductVersion.Text = "Vers.: " & My.Application.Info.Version.ToString(3)

    End Sub

    Private Sub CMD_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_Start.Click

        Dim strAttName_Abtrag As String = COMB_AttName_Abtrag.Text
        ' The placeholder "--- nicht auswerten ---" begins with "-", so selecting it passes an
        ' empty name for this attribute; any typed text starting with "-" does the same.
        If strAttName_Abtrag.StartsWith("-") Then strAttName_Abtrag = ""

        Dim strAttName_Auftrag As String = COMB_AttName_Auftrag.Text
        If strAttName_Auftrag.StartsWith("-") Then strAttName_Auftrag = ""

        Dim strAttName_Netto As String = COMB_AttName_Netto.Text
        If strAttName_Netto.StartsWith("-") Then strAttName_Netto = ""

        ' Val reads only leading digits, so empty text gives 0 and "3x" gives 3.
        If Not AN_getVolume(COMB_DgmNames.Text, _
                            COMB_LayerNames.Text, _
                            StatBar_Activity, _
                            COMB_BlockNames.Text, _
                            strAttName_Abtrag, _
                            strAttName_Auftrag, _
                            strAttName_Netto, _
                            CInt(Val(TXT_AttFill_DecPlaces.Text))) Then

            AN_SendMessage("Fehler bei der Auswertung der Flächen", True)
        End If


    End Sub

    Private Sub StatBar_Activity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatBar_Activity.TextChanged

        ' The click handler blocks the UI thread while AN_getVolume runs; pumping messages around
        ' the refresh lets each new status text be painted during the run.
        Application.DoEvents()

        Me.StatBar.Refresh()

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Only digit keys and backspace are accepted; every other key is marked handled and dropped,
    ''' but pasted text is not checked.
    ''' </summary>
    Private Sub TXT_AttFill_DecPlaces_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_AttFill_DecPlaces.KeyPress

        ' Bei Eingabe näherungsweise nur ganzzahlige Werte berücksichtigen.
        If Not ("0123456789" & vbBack).Contains(CStr(e.KeyChar)) Then e.Handled = True

    End Sub

    Private Sub COMB_BlockNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMB_BlockNames.SelectedIndexChanged

        COMB_AttName_Abtrag.Items.Clear()
        COMB_AttName_Auftrag.Items.Clear()
        COMB_AttName_Netto.Items.Clear()

        ' The leading "-" is what CMD_Start_Click tests for to recognise this entry.
        Const txt As String = "--- nicht auswerten ---"
        COMB_AttName_Abtrag.Items.Add(txt)
        COMB_AttName_Auftrag.Items.Add(txt)
        COMB_AttName_Netto.Items.Add(txt)

        ' The same attribute list goes to all three drop-downs, so each holds the placeholder at
        ' index 0 followed by the block's attributes.
        Dim attributList As List(Of String) = AN_getBlockDefAttributes(COMB_BlockNames.Text)
        COMB_AttName_Abtrag.Items.AddRange(attributList.ToArray)
        COMB_AttName_Auftrag.Items.AddRange(attributList.ToArray)
        COMB_AttName_Netto.Items.AddRange(attributList.ToArray)

        ' Resetting to index 0 means a block change leaves every attribute set to the placeholder
        ' until the user picks one.
        COMB_AttName_Abtrag.SelectedIndex = 0
        COMB_AttName_Auftrag.SelectedIndex = 0
        COMB_AttName_Netto.SelectedIndex = 0

    End Sub
End Class
