Imports ElviNor

Public Class AcQpLabelCreateTests

    Public Sub New()
        Host.Open()
    End Sub

    ''' <summary>Labels the group of A1 on DGM with block HOEHE; returns the labels' points.</summary>
    Private Shared Function LabelPoints(ByVal Group As String, ByVal DistOffset As Double, ByVal Breaklines As Boolean, ByVal Vertices As Boolean, Optional ByRef Messages As String = Nothing) As List(Of String)
        Dim Result As Boolean
        Dim Added As List(Of String) = Nothing
        ' A zero DistOffset doubles as "no interval labels", because the interval flag is
        ' DistOffset <> 0. Added counts only block references that are new in model space.
        Messages = Host.Capture(Sub() Added = CivilHost.Added(Sub() Result = ElviNor_CivilFunctions.AN_getQpLabels("A1", Group, "DGM", "HOEHE", "HOEHE", 2, DistOffset <> 0, DistOffset, Breaklines, Vertices)))
        Assert.True(Result)
        ' Keeps each line up to its first ')' and drops the attributes, turning 'HOEHE at (10, 0,
        ' 101): ...' into 'HOEHE at (10, 0, 101)'.
        Return Added.Select(Function(Line) Line.Substring(0, Line.IndexOf(")") + 1)).ToList
    End Function

    <Fact>
    Public Sub CommandLabelsTheSectionLinesAtTheIntervalWithAComma()
        Dim Added As List(Of String) = Host.RunWithDialog(Of F_AN_Civil_AcQpLabelCreate)("AN_Civil_AcQpLabelCreate",
            Sub(F)
                F.CHK_LabelOnInterval.Checked = True
                ' The comma-written 2,5 gives 2.5 m steps from y = -10 to 10, which is nine labels
                ' per line and 18 in all. For example, at (10, -7.5) the height is 100 + 1 - 0.375
                ' = 100.625, shown with three decimals.
                F.TXT_DistOffset.Text = "2,5"
                F.TXT_AttHoeheDecPlaces.Text = "3"
                F.CMD_Start.PerformClick()
            End Sub)
        ' DGM: z = 100 + 0.1 x + 0.05 y; QP-1010 runs along x = 10, QP-1020 along x = 20, both from y = -10 to 10.
        Assert.Equal({"HOEHE at (10, -10, 100.5): HOEHE=100.500", "HOEHE at (10, -7.5, 100.625): HOEHE=100.625",
                      "HOEHE at (10, -5, 100.75): HOEHE=100.750", "HOEHE at (10, -2.5, 100.875): HOEHE=100.875",
                      "HOEHE at (10, 0, 101): HOEHE=101.000", "HOEHE at (10, 2.5, 101.125): HOEHE=101.125",
                      "HOEHE at (10, 5, 101.25): HOEHE=101.250", "HOEHE at (10, 7.5, 101.375): HOEHE=101.375",
                      "HOEHE at (10, 10, 101.5): HOEHE=101.500"}, Added.Take(9))
        Assert.Equal(18, Added.Count)
        Assert.Equal("HOEHE at (20, 10, 102.5): HOEHE=102.500", Added.Last)
    End Sub

    <Fact>
    Public Sub StartWithoutAnOptionGivesAMessageAndNoLabel()
        Dim Messages As String = Nothing
        ' No check box is ticked, so Start only reports the missing option.
        Dim Added As List(Of String) = Host.RunWithDialog(Of F_AN_Civil_AcQpLabelCreate)("AN_Civil_AcQpLabelCreate", Sub(F) F.CMD_Start.PerformClick(), Messages)
        Assert.Contains("keine Beschriftungsoption markiert (angehakt)", Messages)
        Assert.Empty(Added)
    End Sub

    <Fact>
    Public Sub IntervalPointsRunFromTheAlignmentCrossingToBothEnds()
        ' With a 4 m interval the labels sit at -8, -4, 0, 4 and 8, counted from the crossing at y
        ' = 0. The ends at ±10 fall between steps.
        Assert.Equal({"HOEHE at (10, -8, 100.6)", "HOEHE at (10, -4, 100.8)", "HOEHE at (10, 0, 101)", "HOEHE at (10, 4, 101.2)", "HOEHE at (10, 8, 101.4)",
                      "HOEHE at (20, -8, 101.6)", "HOEHE at (20, -4, 101.8)", "HOEHE at (20, 0, 102)", "HOEHE at (20, 4, 102.2)", "HOEHE at (20, 8, 102.4)"},
                     LabelPoints("QP1", 4, False, False))
        ' A negative interval still returns True but places no label.
        Assert.Empty(LabelPoints("QP1", -5, False, False))
    End Sub

    ''' <summary>
    ''' With breaklines only, QP-1010 meets the breakline at y = -4 + 8 × 10/40 = -2, where z = 100
    ''' + 1 - 0.1 = 100.9. QP-1020 meets it at (20, 0).
    ''' </summary>
    <Fact>
    Public Sub BreaklineCrossingsVerticesAndIntervalPointsAreLabelledOnce()
        ' The breakline runs from (0,-4) to (40,4); QP-1020 has a vertex at (20,-4).
        Assert.Equal({"HOEHE at (10, -2, 100.9)", "HOEHE at (20, 0, 102)"}, LabelPoints("QP1", 0, True, False))
        ' At a 5 m interval with vertices, (20, 0) is both an interval point and the breakline
        ' crossing, yet it is listed once. Each line's extra points follow its interval points.
        Assert.Equal({"HOEHE at (10, -10, 100.5)", "HOEHE at (10, -5, 100.75)", "HOEHE at (10, 0, 101)", "HOEHE at (10, 5, 101.25)", "HOEHE at (10, 10, 101.5)", "HOEHE at (10, -2, 100.9)",
                      "HOEHE at (20, -10, 101.5)", "HOEHE at (20, -5, 101.75)", "HOEHE at (20, 0, 102)", "HOEHE at (20, 5, 102.25)", "HOEHE at (20, 10, 102.5)", "HOEHE at (20, -4, 101.8)"},
                     LabelPoints("QP1", 5, True, True))
    End Sub

    <Fact>
    Public Sub PointOffTheSurfaceIsReportedAndSkipped()
        ' At a 10 m interval QP-1035 gets labels at y = -10, 0 and 10; at y = 10, z = 100 + 3.5 +
        ' 0.5 = 104. The point at y = 20 lies past the surface edge at 15, so it is reported
        ' instead of labelled.
        Dim Messages As String = Nothing
        ' QP-1035 runs from (35,-10) to (35,25); DGM ends at y = 15.
        Assert.Equal({"HOEHE at (35, -10, 103)", "HOEHE at (35, 0, 103.5)", "HOEHE at (35, 10, 104)"}, LabelPoints("QP2", 10, False, False, Messages))
        Assert.Contains("Punkt (35.000 / 20.000) der QP-Linie 'QP-1035' liegt außerhalb des DGMs 'DGM', übersprungen", Messages)
    End Sub

    <Fact>
    Public Sub MissingAxisGroupSurfaceBlockOrAttributeGivesFalse()
        ' Each set swaps one of the axis, group, surface, block and attribute names for 'X'. The
        ' assertion message names the set that failed.
        For Each Names As String() In {({"X", "QP1", "DGM", "HOEHE", "HOEHE"}), ({"A1", "X", "DGM", "HOEHE", "HOEHE"}), ({"A1", "QP1", "X", "HOEHE", "HOEHE"}),
                                       ({"A1", "QP1", "DGM", "X", "HOEHE"}), ({"A1", "QP1", "DGM", "HOEHE", "X"})}
            Dim Result As Boolean = True
            Host.Capture(Sub() Result = ElviNor_CivilFunctions.AN_getQpLabels(Names(0), Names(1), Names(2), Names(3), Names(4), 2, False, 0, False, True))
            Assert.False(Result, String.Join(",", Names))
        Next
    End Sub

End Class
