Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports ElviNor

''' <summary>
''' xUnit makes a new instance for each test, so this constructor reopens drawing.txt and resets the
''' settings that the expected strings rely on: two decimals for coordinates, three for height,
''' comma decimals and ';' between export fields.
''' </summary>
Public Class AcQpIntPntsTests

    Private ReadOnly ExportFile As String = Path.Combine(Path.GetTempPath(), "AcQpIntPnts.txt")

    Public Sub New()
        Host.Open()
        Global.ElviNor.My.MySettings.Default.DecPlacesCoords = 2
        Global.ElviNor.My.MySettings.Default.DecPlacesHeight = 3
        Global.ElviNor.My.MySettings.Default.DecSeparator = ","
        Global.ElviNor.My.MySettings.Default.AsciiExportFieldSep = ";"
        Global.ElviNor.My.MySettings.Default.AsciiExportLastFileName = ExportFile
        ' The file is deleted so that File.ReadAllLines sees only what the current test exported,
        ' not a file left by another test.
        File.Delete(ExportFile)
    End Sub

    ''' <summary>
    ''' Joins cells 0 to 4 of each row with '|', as in 'QP-1010|1010,00|10,00|0,00|51,000'. Cell 5,
    ''' the export check box, is left out.
    ''' </summary>
    Private Shared Function Rows(ByVal F As F_AN_Civil_AcQpIntPnts) As List(Of String)
        Return F.DGV_Points.Rows.Cast(Of Windows.Forms.DataGridViewRow).Select(
            Function(Row) String.Join("|", Enumerable.Range(0, 5).Select(Function(I) CStr(Row.Cells(I).Value)))).ToList
    End Function

    <Fact>
    Public Sub CommandListsTheSectionPointsAndExportsTheCheckedRows()
        Dim Shown As List(Of String) = Nothing
        Host.RunWithDialog(Of F_AN_Civil_AcQpIntPnts)("AN_Civil_AcQpIntPos",
            Sub(F)
                ' QP-1010 lies a quarter of the way up P2, so its height is 50 + 4 × 10/40 =
                ' 51.000.
                F.COMB_LaengenSchnitte.SelectedItem = "P2"
                Shown = Rows(F)
                F.DGV_Points.Rows(1).Cells(5).Value = False
                F.TXT_AsciiExportFieldSep.Text = "/"
                ' The accept is queued before the click because the file dialog that Export opens
                ' blocks PerformClick. The timer presses the dialog's OK button in the meantime.
                Host.AcceptFileDialog()
                F.CMD_Export.PerformClick()
            End Sub)
        ' A1 starts at station 1000 at (0,0) and runs east; P2 climbs from 50 at 1000 to 54 at 1040.
        Assert.Equal({"QP-1010|1010,00|10,00|0,00|51,000", "QP-1020|1020,00|20,00|0,00|52,000"}, Shown)
        Assert.Equal({"QP-1010/1010,00/10,00/0,00/51,000"}, File.ReadAllLines(ExportFile))
    End Sub

    <Fact>
    Public Sub DecimalSeparatorReplacesTheCulturesAndABlankOneGivesAPoint()
        Dim Previous As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' de-DE writes decimals with a comma, so the points expected below can only come from
        ' DecSep.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            For Each DecSep As String In {".", " "}
                Dim Row As Object() = CType(ElviNor_CivilFunctions.AN_getQpPointData("A1", "QP1", "P1", 2, 1, DecSep)(1), Object())
                Assert.Equal({"QP-1010", "1010.00", "10.00", "0.00", "101.0"}, Row.Take(5))
            Next
        Finally
            Thread.CurrentThread.CurrentCulture = Previous
        End Try
    End Sub

    <Fact>
    Public Sub GroupOnAnAxisWithoutProfileExportsItsRowsWithoutHeight()
        Dim Shown As List(Of String) = Nothing
        Host.RunWithDialog(Of F_AN_Civil_AcQpIntPnts)("AN_Civil_AcQpIntPos",
            Sub(F)
                F.COMB_CivilAchsen.SelectedItem = "A2"
                Assert.False(F.COMB_LaengenSchnitte.Enabled)
                Shown = Rows(F)
                ' With a blank separator the export falls back to the ';' from the settings, as
                ' the expected file line shows.
                F.TXT_AsciiExportFieldSep.Text = " "
                Host.AcceptFileDialog()
                F.CMD_Export.PerformClick()
            End Sub)
        Assert.Equal({"QP-0040|40,00|40,00|-50,00|"}, Shown)
        Assert.Equal({"QP-0040;40,00;40,00;-50,00;"}, File.ReadAllLines(ExportFile))
    End Sub

    <Fact>
    Public Sub AxisWithoutGroupsEmptiesTheGridAndDisablesExportUntilAnAxisWithGroupsIsChosen()
        Host.RunWithDialog(Of F_AN_Civil_AcQpIntPnts)("AN_Civil_AcQpIntPos",
            Sub(F)
                ' Switching from A2 to A3 and back to A2 checks both leaving and re-entering an
                ' axis that has no section-line groups.
                F.COMB_CivilAchsen.SelectedItem = "A2"
                F.COMB_CivilAchsen.SelectedItem = "A3"
                Assert.Equal("<keine QP-Liniengruppen an Achse>", F.COMB_QpLinGruppen.Text)
                Assert.Empty(Rows(F))
                Assert.False(F.CMD_Export.Enabled)
                F.COMB_CivilAchsen.SelectedItem = "A2"
                Assert.Equal({"QP-0040|40,00|40,00|-50,00|"}, Rows(F))
                Assert.True(F.CMD_Export.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingWithoutAxesGivesAMessageAndNoDialog()
        ' bare.txt holds no axes, so the command stops with a message before any dialog appears,
        ' and Act never runs.
        Host.Open("bare.txt")
        Dim Shown As Boolean = False
        Dim Messages As String = Nothing
        Host.RunWithDialog(Of F_AN_Civil_AcQpIntPnts)("AN_Civil_AcQpIntPos", Sub(F) Shown = True, Messages)
        Assert.False(Shown)
        Assert.Contains("keine Achsen in der aktuellen Zeichnung gefunden", Messages)
    End Sub

End Class
