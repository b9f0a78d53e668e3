''' <summary>
''' Fills COMB_CivilAchsen with the names from AN_getAchsen_Names, and each selection there refills
''' COMB_QpLinGruppen and COMB_LaengenSchnitte for that name. A change in either list, or leaving
''' one of the format boxes, runs fillDgvPoints. It calls AN_getQpPointData only when one of six
''' inputs differs from the values cached in the pLast fields, and loads the returned rows into
''' DGV_Points. CMD_Export writes the rows whose sixth cell is checked to a text file, with five
''' separated fields per line. The format settings are read from My.Settings on load and saved back
''' on closing, and the form closes itself on load when no names are found or the lookup fails.
''' </summary>
Public Class F_AN_Civil_AcQpIntPnts
    '
    Private pLastAchsName As String = ""
    ''' <summary>
    ''' These fields hold the inputs of the last query that fillDgvPoints ran. Comparing the
    ''' controls against them lets repeated events, such as a LostFocus without an edit, skip the
    ''' query and keep the grid as it is.
    ''' </summary>
    Private pLastQpLinienGruppeName As String = ""
    Private pLastLaengenschnittName As String = ""
    Private pLastDecPlacesCoords As String = ""
    Private pLastDecPlacesHeight As String = ""
    Private pLastDecSeparator As String = ""
    '
    '========================================================================================================================
    '========================================================================================================================
    '========================================================================================================================
    '
    Private Sub F_AN_Civil_AcQpIntPnts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The boxes are filled before getAchsen runs, because the first grid fill is raised inside
        ' getAchsen through the chain of selection events and already reads these boxes.
        TXT_NumberOfDecimalplacesCoords.Text = My.Settings.DecPlacesCoords.ToString
        TXT_NumberOfDecimalplacesHeight.Text = My.Settings.DecPlacesHeight.ToString
        TXT_DecimalSeparator.Text = My.Settings.DecSeparator
        TXT_AsciiExportFieldSep.Text = My.Settings.AsciiExportFieldSep
        '
        fillStatBar()
        ' getAchsen returns False both when no names come back and when it throws, and in either
        ' case the form closes right after the message.
        If getAchsen() = False Then
            Me.Close()
        End If
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub F_AN_Civil_AcQpIntPnts_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Val reads only the leading number, so an empty box or a text such as "abc" is stored as
        ' 0, and "12x" is stored as 12.
        My.Settings.DecPlacesCoords = CInt(Val(TXT_NumberOfDecimalplacesCoords.Text))
        My.Settings.DecPlacesHeight = CInt(Val(TXT_NumberOfDecimalplacesHeight.Text))
        My.Settings.DecSeparator = TXT_DecimalSeparator.Text
        My.Settings.AsciiExportFieldSep = TXT_AsciiExportFieldSep.Text
        '
        Try
            ' A failing Save is swallowed, so the form still closes and only the values of this
            ' session are lost.
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub fillStatBar()
        StatBar_ProductName.Text = My.Application.Info.ProductName
        StatBar_ModuleName.Text = "AN_Civil_AcQpIntPnts"
        StatBar_Copyright.Text = My.Application.Info.Copyright
        StatBar_ProductVersion.Text = "Vers.: " + My.Application.Info.Version.ToString(3)
    End Sub
    '
    '========================================================================================================================
    '========================================================================================================================
    '========================================================================================================================
    '
    Private Function getAchsen() As Boolean
        '
        '-----------------------------------------
        Dim bReturn As Boolean = False
        '-----------------------------------------
        '
        Try
            '
            Dim mAchsName As String
            '
            Dim AchsenNamen As Collection = AN_getAchsen_Names()
            '
            If Not AchsenNamen Is Nothing AndAlso AchsenNamen.Count > 0 Then
                '
                COMB_CivilAchsen.Items.Clear()
                '
                For Each mAchsName In AchsenNamen
                    ' Names are added in the collection's order. After the loop, selecting index 0
                    ' raises COMB_CivilAchsen_SelectedIndexChanged, which fills the other two
                    ' lists for the first name and so leads to the first grid fill.
                    COMB_CivilAchsen.Items.Add(mAchsName)
                Next mAchsName
                '
                COMB_CivilAchsen.SelectedIndex = 0
                '
                bReturn = True
                '
            Else
                AN_SendMessage("keine Achsen in der aktuellen Zeichnung gefunden", True)
            End If
            '
        Catch ex As Exception
            ' An exception leaves bReturn False, so Load closes the form just as it does for an
            ' empty result.
            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpIntPnts.getAchsen'" & vbNewLine & ex.Message, True)
        End Try

        Return bReturn

    End Function
    '
    '========================================================================================================================
    '
    Private Function getAchsQPLinGruppen(ByVal AchsName As String) As Boolean
        '
        '-----------------------------------------
        Dim bReturn As Boolean = False
        '-----------------------------------------
        '
        COMB_QpLinGruppen.Items.Clear()
        '
        Try
            '
            Dim mQpLinGruppenName As String
            '
            Dim QpLinGruppenNames As Collection = AN_getQpLinGruppen_Names(AchsName)
            '
            If Not QpLinGruppenNames Is Nothing AndAlso QpLinGruppenNames.Count > 0 Then
                '
                For Each mQpLinGruppenName In QpLinGruppenNames
                    COMB_QpLinGruppen.Items.Add(mQpLinGruppenName)
                Next mQpLinGruppenName
                '
            End If
            '
            If COMB_QpLinGruppen.Items.Count > 0 Then
                ' Setting the index raises COMB_QpLinGruppen_SelectedIndexChanged. During that
                ' event this box still has the Enabled state left by the previous name, because
                ' Enabled is only assigned after the Try block. COMB_LaengenSchnitte also still
                ' holds the previous name's list, since the axis handler refills it afterwards.
                COMB_QpLinGruppen.SelectedIndex = 0
                bReturn = True
            Else
                ' The placeholder keeps the box readable while it is disabled; a disabled group
                ' box makes fillDgvPoints clear the grid instead of querying, so it is disabled
                ' before the placeholder is selected.
                COMB_QpLinGruppen.Items.Add("<keine QP-Liniengruppen an Achse>")
                COMB_QpLinGruppen.Enabled = False
                COMB_QpLinGruppen.SelectedIndex = 0
                bReturn = False
            End If
            '
        Catch ex As Exception
            ' After a failure the list may be empty or only partly filled, and the assignment
            ' after the Try block leaves the box disabled.
            bReturn = False
            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpIntPnts.getAchsQPLinGruppen'" & vbNewLine & ex.Message, True)
        End Try
        '
        COMB_QpLinGruppen.Enabled = bReturn
        '
        Return bReturn
    End Function
    '
    '========================================================================================================================
    '
    Private Function getAchsLaengenschnitte(ByVal AchsName As String) As Boolean
        '
        '-----------------------------------------
        Dim bReturn As Boolean = False
        '-----------------------------------------
        '
        COMB_LaengenSchnitte.Items.Clear()
        '
        Try
            '
            Dim mLaengenschnittName As String
            '
            Dim LSTNames As Collection = AN_getLaengenschnitte_Names(AchsName)
            '
            If Not LSTNames Is Nothing AndAlso LSTNames.Count > 0 Then
                '
                For Each mLaengenschnittName In LSTNames
                    COMB_LaengenSchnitte.Items.Add(mLaengenschnittName)
                Next mLaengenschnittName
                '
            End If
            '
            If COMB_LaengenSchnitte.Items.Count > 0 Then
                ' Selecting index 0 raises COMB_LaengenSchnitte_SelectedIndexChanged, which runs
                ' fillDgvPoints. Because this list is refilled after the group list, this is the
                ' refresh that sees both new selections.
                COMB_LaengenSchnitte.SelectedIndex = 0
                bReturn = True
            Else
                ' The placeholder is selected while the box is still enabled, so its selection
                ' event runs fillDgvPoints, which passes this text as the section name. The box is
                ' disabled only after the Try block.
                COMB_LaengenSchnitte.Items.Add("<keine Längenschnitte an Achse>")
                COMB_LaengenSchnitte.SelectedIndex = 0
                bReturn = False
            End If
            '
        Catch ex As Exception
            bReturn = False
            AN_SendMessage("Unbekannter Fehler in Funktion 'ElviNor.F_AN_Civil_AcQpIntPnts.getAchsLaengenschnitte'" & vbNewLine & ex.Message, True)
        End Try
        '
        COMB_LaengenSchnitte.Enabled = bReturn
        '
        Return bReturn
    End Function
    '
    '========================================================================================================================
    '
    Private Function fillDgvPoints() As Boolean
        '
        '-----------------------------------------
        Dim bReturn As Boolean = False
        '-----------------------------------------
        '
        If Not COMB_QpLinGruppen.Enabled Then
            ' No valid group is selected, so the grid is emptied and nothing is queried; the
            ' return value stays False, and the next refresh with a group queries again.
            DGV_Points.Rows.Clear()
            pLastAchsName = ""
        Else
            '
            If COMB_CivilAchsen.Text <> pLastAchsName Then
                ' The tests run in order and only the first difference counts, because every
                ' branch does the same thing: it clears the grid and marks a new query. For
                ' example, if the coordinate box changed from "3" to "2" while all else matches
                ' the cache, the fourth test fires.
                DGV_Points.Rows.Clear()
                bReturn = True
            ElseIf COMB_QpLinGruppen.Text <> pLastQpLinienGruppeName Then
                DGV_Points.Rows.Clear()
                bReturn = True
            ElseIf COMB_LaengenSchnitte.Text <> pLastLaengenschnittName Then
                DGV_Points.Rows.Clear()
                bReturn = True
            ElseIf TXT_NumberOfDecimalplacesCoords.Text <> pLastDecPlacesCoords Then
                DGV_Points.Rows.Clear()
                bReturn = True
            ElseIf TXT_NumberOfDecimalplacesHeight.Text <> pLastDecPlacesHeight Then
                DGV_Points.Rows.Clear()
                bReturn = True
            ElseIf TXT_DecimalSeparator.Text <> pLastDecSeparator Then
                DGV_Points.Rows.Clear()
                bReturn = True
            End If
            '
        End If
        '
        If bReturn Then
            '
            Dim dataArray As Collection = AN_getQpPointData(COMB_CivilAchsen.Text, COMB_QpLinGruppen.Text, COMB_LaengenSchnitte.Text, _
                                                                CInt(Val(TXT_NumberOfDecimalplacesCoords.Text)), CInt(Val(TXT_NumberOfDecimalplacesHeight.Text)), TXT_DecimalSeparator.Text)
            ' A Nothing or empty result leaves the grid empty. The cache below is still updated,
            ' so the same inputs are not queried again until one of them changes.
            If Not dataArray Is Nothing AndAlso dataArray.Count > 0 Then
                '
                Dim lineobj As Object
                Dim lineArray() As Object
                '
                For Each lineobj In dataArray
                    ' Each element is taken as an Object array whose items fill the row's cells in
                    ' column order. Cell 5 of the row is read later as the export checkbox.
                    lineArray = lineobj
                    DGV_Points.Rows.Add(lineArray)
                Next lineobj
                '
            Else
                DGV_Points.Rows.Clear()
            End If
            '
            pLastAchsName = COMB_CivilAchsen.Text
            pLastQpLinienGruppeName = COMB_QpLinGruppen.Text
            pLastLaengenschnittName = COMB_LaengenSchnitte.Text
            pLastDecPlacesCoords = TXT_NumberOfDecimalplacesCoords.Text
            pLastDecPlacesHeight = TXT_NumberOfDecimalplacesHeight.Text
            pLastDecSeparator = TXT_DecimalSeparator.Text
            '
        End If
        '
        If DGV_Points.RowCount > 0 Then
            ' The grid and the export button follow the row count, not bReturn, so a call that
            ' skips the query keeps both matching the rows still shown.
            DGV_Points.Enabled = True
            CMD_Export.Enabled = True
        Else
            DGV_Points.Enabled = False
            CMD_Export.Enabled = False
        End If
        '
        Return bReturn
    End Function
    '
    '========================================================================================================================
    '
    Private Sub COMB_CivilAchsen_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles COMB_CivilAchsen.SelectedIndexChanged
        '
        Dim mAchsName As String = COMB_CivilAchsen.Text
        '
        If mAchsName.Trim.Length > 0 Then
            ' The Trim test leaves both lists as they are when the selection text is empty. The
            ' group list is refilled first and the section list second, and the section list's
            ' selection starts the grid refresh.
            getAchsQPLinGruppen(mAchsName)
            getAchsLaengenschnitte(mAchsName)
        End If
        '
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub COMB_LaengenSchnitte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles COMB_LaengenSchnitte.SelectedIndexChanged
        ' While the group box is disabled (placeholder), fillDgvPoints only empties the grid, so a
        ' placeholder group is never passed to the query, and no rows of the previous axis stay.
        fillDgvPoints()
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub COMB_QpLinGruppen_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles COMB_QpLinGruppen.SelectedIndexChanged
        ' While the section box is disabled and shows its placeholder, a group change does not
        ' refresh the grid.
        If COMB_LaengenSchnitte.Enabled Then fillDgvPoints()
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub TXT_HelpInfo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_HelpInfo.KeyPress
        ' Marking every key press as handled stops typed characters from changing the help text.
        e.Handled = True
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub ReduceToInteger_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_NumberOfDecimalplacesCoords.KeyPress, TXT_NumberOfDecimalplacesHeight.KeyPress
        ' Only digits and backspace pass; minus signs and separators are dropped.
        If ("0123456789" & ControlChars.Back).IndexOf(e.KeyChar) < 0 Then
            e.Handled = True
        End If
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub TXT_NumberOfDecimalplace_LostFocus(sender As Object, e As System.EventArgs) Handles TXT_NumberOfDecimalplacesCoords.LostFocus, TXT_NumberOfDecimalplacesHeight.LostFocus, TXT_DecimalSeparator.LostFocus
        ' Leaving any of the three format boxes refreshes the grid. Because of the cache, leaving
        ' a box without editing it runs no query.
        fillDgvPoints()
    End Sub
    '
    '========================================================================================================================
    '
    Private Sub CMD_Export_Click(sender As System.Object, e As System.EventArgs) Handles CMD_Export.Click
        Dim bOK As Boolean = True
        '
        If bOK Then
            ' The first check requires at least one row in the grid, whether checked or not.
            bOK = (DGV_Points.RowCount > 0)
            If Not bOK Then
                MsgBox("Keine Datenzeilen für Export vorhanden, Abbruch")
            End If
        End If
        '
        If bOK Then
            '
            bOK = False
            Dim ZeileExportSchalter As DataGridViewRow
            For Each ZeileExportSchalter In DGV_Points.Rows
                ' CBool of an empty cell value (Nothing) is False, so a row whose checkbox was
                ' never set counts as unchecked.
                If CBool(ZeileExportSchalter.Cells(5).Value) Then
                    bOK = True
                    Exit For
                End If
            Next ZeileExportSchalter
            '
            If Not bOK Then
                MsgBox("Keine markierten Datenzeilen (Zeilen mit eingeschaltetem Hakerl) für Export vorhanden, Abbruch")
            End If
            '
        End If
        '
        Dim strFilenamePath As String = ""
        '
        If bOK Then
            '
            Dim dialogSaveFile As New SaveFileDialog
            dialogSaveFile.AddExtension = True
            dialogSaveFile.CheckPathExists = True
            dialogSaveFile.DefaultExt = "txt"
            dialogSaveFile.Filter = "TXT-Dateien (*.txt)|*.txt"
            ' The dialog starts from the last file written, which is stored only after
            ' WriteAllText succeeds.
            dialogSaveFile.FileName = My.Settings.AsciiExportLastFileName
            dialogSaveFile.OverwritePrompt = True
            dialogSaveFile.Title = "AcQpIntPnts - Export"
            '
            Dim rVal As DialogResult = dialogSaveFile.ShowDialog
            '
            If rVal = System.Windows.Forms.DialogResult.OK Then
                strFilenamePath = dialogSaveFile.FileName
                If My.Computer.FileSystem.FileExists(strFilenamePath) Then
                    Try
                        ' The dialog has already asked before overwriting, so an existing file is
                        ' deleted first. If the delete fails, the check below still finds the file
                        ' and stops the export.
                        My.Computer.FileSystem.DeleteFile(strFilenamePath)
                    Catch ex As Exception
                        MsgBox("Fehler beim Überschreiben der bestehenden Datei '" & strFilenamePath & "', Abbruch", MsgBoxStyle.Critical)
                    End Try
                End If
                bOK = (Not My.Computer.FileSystem.FileExists(strFilenamePath))
            Else
                bOK = False
            End If
            '
        End If
        '
        If bOK Then
            '
            Dim strFile As String = ""
            '
            Dim mAsciiSep As String = TXT_AsciiExportFieldSep.Text.Trim
            ' The separator is trimmed, so a box that holds only spaces or a tab falls back to
            ' ";".
            If mAsciiSep.Length = 0 Then
                mAsciiSep = ";"
            End If
            '
            Dim ZeileExport As DataGridViewRow
            '
            For Each ZeileExport In DGV_Points.Rows
                '
                If CBool(ZeileExport.Cells(5).Value) Then
                    ' Each checked row gives one line of five fields. For example, cells "Q1",
                    ' "10.000", "1.50", "2.50" and "300.25" with ";" give
                    ' "Q1;10.000;1.50;2.50;300.25" plus a line break. Cell 5 itself is not
                    ' written.
                    strFile += ZeileExport.Cells(0).Value.ToString & mAsciiSep      'QPName(String)
                    strFile += ZeileExport.Cells(1).Value.ToString & mAsciiSep      'Station(String)
                    strFile += ZeileExport.Cells(2).Value.ToString & mAsciiSep      'Rechts(String)
                    strFile += ZeileExport.Cells(3).Value.ToString & mAsciiSep      'Hoch(String)
                    ' CStr turns a Nothing height value into an empty last field.
                    strFile += CStr(ZeileExport.Cells(4).Value) & vbNewLine      'Hoehe(SingleString) + Zeilenumbruch
                End If
                '
            Next ZeileExport
            '
            Try
                ' The whole text is built in memory and written in one call. Encoding.Default uses
                ' the system's ANSI code page, and append is False.
                My.Computer.FileSystem.WriteAllText(strFilenamePath, strFile, False, System.Text.Encoding.Default)
                My.Settings.AsciiExportLastFileName = strFilenamePath
            Catch ex As Exception
                MsgBox("Fehler beim Schreiben der Datei '" & strFilenamePath & "', Abbruch", MsgBoxStyle.Critical)
                ' Resetting bOK keeps the success message below from being sent.
                bOK = False
            End Try
            '
        End If
        '
        If bOK Then
            AN_SendMessage("Datei exportiert (" & strFilenamePath & ")", True)
        End If
        '
    End Sub
    '
End Class
