' A Windows Forms dialog that collects the inputs for creating labels and passes them to
' AN_getQpLabels: an axis, a line group of that axis, a DGM, a block and one of its attributes,
' two numbers and three labelling options. On load, the status bar is filled, and then the axis,
' DGM and block lists are filled in that order. The first list that fails stops the chain and
' closes the form. Choosing an axis refills the line-group list, and choosing a block refills the
' attribute list. Setting SelectedIndex during loading triggers both of these refills for the
' first entries.
Imports System.Windows.Forms

Public Class F_AN_Civil_AcQpLabelCreate

    Private pLastAchsName As String = ""
    Private pLastQpLinienGruppeName As String = ""

    Private Sub F_AN_Civil_AcQpLabelCreate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        fillStatBar()

        Dim bStatus As Boolean = True

        ' Each step runs only while bStatus is still True, so once one list fails, the later lists
        ' are never queried. Line-group loading is not part of this chain, so an axis without
        ' groups does not close the form.
        If bStatus = True Then If Me.getAchsen() <> True Then bStatus = False
        If bStatus = True Then If Me.getDGMs() <> True Then bStatus = False
        If bStatus = True Then If Me.getBlockNames() <> True Then bStatus = False

        ' Each getter has already shown its own message, so closing here needs no further report.
        If bStatus <> True Then Me.Close()
    End Sub

    ' Folgende Sub's und Functions füllen die ComboBoxen des
    ' Dialogfensters
    '
    '-----------------------------------------------------------------------
    Private Sub F_AN_Civil_AcQpLabelCreate_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Einstellungen speichern
        '-------------------------------------------
        Try
            ' Exceptions are swallowed so that a failed settings save never blocks closing the
            ' dialog.
            My.Settings.Save()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub fillStatBar()
        StatBar_ProductName.Text = My.Application.Info.ProductName
        StatBar_ModuleName.Text = "AN_Civil_AcQpLabelCreate"
        StatBar_Copyright.Text = My.Application.Info.Copyright
        StatBar_ProductVersion.Text = "Vers.: " & My.Application.Info.Version.ToString(3)
    End Sub

    Private Function getAchsen() As Boolean

        Dim bResult As Boolean = False

        Try
            ' Each item is cast to String by the For Each below, so the collection must hold only
            ' strings.
            Dim acAchsNamenCol As Collection = ElviNor_CivilFunctions.AN_getAchsen_Names()

            If Not acAchsNamenCol Is Nothing AndAlso acAchsNamenCol.Count > 0 Then

                Me.COMB_CivilAchsen.Items.Clear()

                For Each sAchsName As String In acAchsNamenCol
                    Me.COMB_CivilAchsen.Items.Add(sAchsName)
                Next
                ' Clear left the index at -1, so setting 0 is a change. It raises
                ' COMB_CivilAchsen_SelectedIndexChanged, which fills the line groups for the first
                ' axis.
                Me.COMB_CivilAchsen.SelectedIndex = 0

                bResult = True
            Else
                AN_SendMessage("keine Achsen in der aktuellen Zeichnung gefunden", True)
            End If

        Catch ex As Exception

            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpLabelCreate.getAchsen'" & vbCrLf & ex.Message, True)

        End Try

        getAchsen = bResult

    End Function

    Private Function getDGMs() As Boolean

        Dim bResult As Boolean = False

        Try
            Dim acDgmNamenCol As List(Of String) = ElviNor_CivilFunctions.AN_getDgmNames(False)

            If Not acDgmNamenCol Is Nothing AndAlso acDgmNamenCol.Count > 0 Then

                Me.COMB_CivilDGMs.Items.Clear()

                For Each sDgmName As String In acDgmNamenCol
                    Me.COMB_CivilDGMs.Items.Add(sDgmName)
                Next
                Me.COMB_CivilDGMs.SelectedIndex = 0

                bResult = True
            Else
                AN_SendMessage("keine DGMs in der aktuellen Zeichnung gefunden", True)
            End If

        Catch ex As Exception

            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpLabelCreate.getDGMs'" & vbCrLf & ex.Message, True)

        End Try

        getDGMs = bResult

    End Function

    Private Function getAchsQPLinGruppen(ByVal AchsName As String) As Boolean

        Dim bResult As Boolean = False

        ' The list is cleared before the lookup, so groups from the previously chosen axis never
        ' remain after a failure.
        Me.COMB_QpLinGruppen.Items.Clear()

        Try
            Dim acAchsQPLinGruppenColl As Collection = AN_getQpLinGruppen_Names(AchsName)

            If Not acAchsQPLinGruppenColl Is Nothing AndAlso acAchsQPLinGruppenColl.Count > 0 Then

                For Each sQPLinGruppenName As String In acAchsQPLinGruppenColl
                    Me.COMB_QpLinGruppen.Items.Add(sQPLinGruppenName)
                Next

            End If

            If Me.COMB_QpLinGruppen.Items.Count > 0 Then
                Me.COMB_QpLinGruppen.SelectedIndex = 0
                bResult = True
            Else
                ' A placeholder entry keeps the box from looking empty. Because its text is not
                ' empty, CMD_Start_Click rejects it through the Enabled flag instead.
                Me.COMB_QpLinGruppen.Items.Add("<keine QP-Liniengruppen an Achse>")
                Me.COMB_QpLinGruppen.SelectedIndex = 0
                bResult = False
            End If

        Catch ex As Exception
            bResult = False
            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpLabelCreate.getAchsQPLinGruppen'" & vbCrLf & ex.Message, True)
        End Try

        ' A disabled box signals to CMD_Start_Click that no real line group is selected, whether
        ' none were found or the lookup threw.
        Me.COMB_QpLinGruppen.Enabled = bResult

        getAchsQPLinGruppen = bResult

    End Function

    Private Function getBlockNames() As Boolean

        Dim bResult As Boolean = False

        Try
            Dim asBlockNames As List(Of String) = ElviNor_AcadFunctions.AN_getBlockNames(True)

            If Not asBlockNames Is Nothing AndAlso asBlockNames.Count > 0 Then

                ' Setting index 0 below raises COMB_BlockNames_SelectedIndexChanged, which fills
                ' the attribute list for the first block.
                Me.COMB_BlockNames.Items.AddRange(asBlockNames.ToArray)
                Me.COMB_BlockNames.SelectedIndex = 0

                bResult = True
            Else
                AN_SendMessage("kein Blöcke in der Zeichnung definiert", True)
            End If

        Catch ex As Exception
            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpLabelCreate.getBlockNames'" & vbCrLf & ex.Message, True)
        End Try

        getBlockNames = bResult

    End Function

    Private Sub COMB_CivilAchsen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMB_CivilAchsen.SelectedIndexChanged

        ' gewählter 'Achsenname'
        '-------------------------------------------
        Dim AchsenName As String = Me.COMB_CivilAchsen.Text

        ' Blank or whitespace-only text skips the lookup, so the line-group list keeps its current
        ' content.
        If AchsenName.Trim.Length > 0 Then
            Me.getAchsQPLinGruppen(AchsenName)
        End If

    End Sub
    Private Sub COMB_BlockNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMB_BlockNames.SelectedIndexChanged
        ' The attribute list is rebuilt for every newly chosen block. If the block has no
        ' attributes, the list stays empty and CMD_Start_Click stops at the attribute check.
        Me.COMB_AttName_Hoehe.Items.Clear()
        Dim asAttName As List(Of String) = ElviNor_AcadFunctions.AN_getBlockDefAttributes(Me.COMB_BlockNames.Text)

        If asAttName IsNot Nothing AndAlso asAttName.Count > 0 Then
            Me.COMB_AttName_Hoehe.Items.AddRange(asAttName.ToArray)
            Me.COMB_AttName_Hoehe.SelectedIndex = 0
        End If

    End Sub

    Private Sub CMD_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_Start.Click
        ' prüfen ob alle erforderlichen Dateneingaben vorliegen
        '---------------------------------------------------------------

        If Me.COMB_CivilAchsen.Text.Length = 0 Then
            AN_SendMessage("kein Achse angegeben", True)

        ElseIf Me.COMB_QpLinGruppen.Text.Length = 0 OrElse Not Me.COMB_QpLinGruppen.Enabled Then
            AN_SendMessage("keine Querprofilliniengruppe angegeben", True)

        ElseIf Me.COMB_CivilDGMs.Text.Length = 0 Then
            AN_SendMessage("kein DGM angegeben", True)

        ElseIf Me.COMB_BlockNames.Text.Length = 0 Then
            AN_SendMessage("kein Blockname angegeben", True)

        ElseIf Me.COMB_AttName_Hoehe.Text.Length = 0 Then
            AN_SendMessage("kein Attribut angegeben", True)

        ElseIf Me.CHK_LabelOnInterval.Checked = False AndAlso Me.CHK_LabelOnVertizes.Checked = False AndAlso Me.CHK_LabelOnBreaklineIntersections.Checked = False Then
            AN_SendMessage("keine Beschriftungsoption markiert (angehakt)", True)

        ElseIf Not AN_getQpLabels(Me.COMB_CivilAchsen.Text, Me.COMB_QpLinGruppen.Text, Me.COMB_CivilDGMs.Text, Me.COMB_BlockNames.Text, Me.COMB_AttName_Hoehe.Text, CInt(Val(Me.TXT_AttHoeheDecPlaces.Text)), Me.CHK_LabelOnInterval.Checked, Val(Me.TXT_DistOffset.Text.Replace(",", ".")), Me.CHK_LabelOnBreaklineIntersections.Checked, Me.CHK_LabelOnVertizes.Checked) Then
            AN_SendMessage("Fehler bei Erstellung der Labels aufgetreten", True)

        Else
            AN_SendMessage("Erstellung der Labels abgeschlossen", True)

        End If
    End Sub
    Private Sub TXT_HelpInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_HelpInfo.KeyPress
        ' Marking every key as handled keeps the help text from being edited by typing.
        e.Handled = True
    End Sub
    Private Sub ReduceToInteger_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_AttHoeheDecPlaces.KeyPress
        ' Only digits and Backspace pass, so the decimal places can be typed only as a
        ' non-negative integer.
        If ("0123456789" & ControlChars.Back).IndexOf(e.KeyChar) < 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ReduceToDouble_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DistOffset.KeyPress
        ' Digits, Backspace and a comma pass. A period is rejected, because CMD_Start_Click
        ' converts only commas to the decimal point.
        If ("0123456789," & ControlChars.Back).IndexOf(e.KeyChar) < 0 Then
            e.Handled = True
        ElseIf e.KeyChar = "," AndAlso DirectCast(sender, TextBox).Text.Contains(",") Then
            e.Handled = True
        End If
    End Sub

End Class
