Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports ElviNor

Public Class M3WithinPolyTests

    ' MENGEN: cut 2 m west of x = 120, fill 3 m east of it. The squares on Grenzen: 105..115 and
    ' 115..125 by 5..15; the other curves there are an open polyline and a closed 3D polyline.
    Private Shared ReadOnly Figures As String() = {"MENGE at (110, 10, 0): ABTRAG=-200.00 AUFTRAG=0.00 NETTO=-200.00",
                                                    "MENGE at (120, 10, 0): ABTRAG=-100.00 AUFTRAG=+150.00 NETTO=+50.00"}

    ''' <summary>
    ''' The west square 105..115 by 5..15 has 100 m² all in cut, giving 2 × 100 = -200. The east
    ''' square has 50 m² on each side of x = 120, giving -2 × 50 = -100 cut and 3 × 50 = +150 fill,
    ''' net +50. Each block sits at its square's centre.
    ''' </summary>
    <Fact>
    Public Sub CommandWritesCutFillAndNetIntoABlockPerClosedPolyline()
        Host.Open()
        Dim Messages As String = Nothing
        Dim Added As List(Of String) = Host.RunWithDialog(Of F_AN_Civil_M3WithinPoly)("AN_Civil_M3WithinPoly",
            Sub(F)
                F.COMB_LayerNames.SelectedItem = "Grenzen"
                F.COMB_BlockNames.SelectedItem = "MENGE"
                F.COMB_AttName_Abtrag.SelectedItem = "ABTRAG"
                F.COMB_AttName_Auftrag.SelectedItem = "AUFTRAG"
                F.COMB_AttName_Netto.SelectedItem = "NETTO"
                F.CMD_Start.PerformClick()
            End Sub, Messages)
        Assert.Equal(Figures, Added)
        ' The open polyline and the 3D polyline on Grenzen are only reported, which is why just
        ' two blocks are added.
        Assert.Contains("Objekt kann nicht als Grenze verwendet werden (Handle: &h", Messages)
        Assert.Contains("Objekt ist keine Polylinie (LW...) (Handle: &h", Messages)
    End Sub

    <Fact>
    Public Sub BoundariesAreClearedBeforeAndAfter()
        Host.Open()
        Dim Surface As AeccTinVolumeSurface
        Dim Doc As Document = Application.DocumentManager.MdiActiveDocument
        ' Leftover 3D polylines are added as an outer boundary 'ALT' before the run. Equal figures
        ' and zero boundaries afterwards show that AN_getVolume clears boundaries both before it
        ' starts and after it ends.
        Using Tr As Transaction = Doc.TransactionManager.StartTransaction()
            Surface = CType(ElviNor_CivilFunctions.AN_getDgm(ElviNor_CivilFunctions.AN_getCivilDoc(), Tr, "MENGEN").AcadObject, AeccTinVolumeSurface)
            Dim ModelSpace As BlockTableRecord = ElviNor_AcadFunctions.AN_getModelSpace(Doc.Database, Tr, OpenMode.ForRead)
            For Each Id As ObjectId In ModelSpace
                Dim Leftover As Polyline3d = TryCast(Tr.GetObject(Id, OpenMode.ForRead), Polyline3d)
                If Leftover IsNot Nothing Then Surface.Boundaries.Add(Leftover.AcadObject, "ALT", AeccBoundaryType.aeccBoundaryOuter, True, 0.001)
            Next
        End Using
        Dim Added As List(Of String) = Nothing
        ' Calls the volume function directly, bypassing the dialog, with the same layer, block and
        ' attribute names as the command test.
        Host.Capture(Sub() Added = CivilHost.Added(Sub() ElviNor_CivilFunctions.AN_getVolume("MENGEN", "Grenzen", Nothing, "MENGE", "ABTRAG", "AUFTRAG", "NETTO", 2)))
        Assert.Equal(Figures, Added)
        Assert.Equal(0, Surface.Boundaries.Count)
    End Sub

    <Fact>
    Public Sub LayerWithoutPolylinesIsReportedAsAFailure()
        Host.Open()
        Dim Messages As String = Nothing
        Dim Added As List(Of String) = Host.RunWithDialog(Of F_AN_Civil_M3WithinPoly)("AN_Civil_M3WithinPoly",
            Sub(F)
                ' Leer holds no polylines, so the run reports that, reports a failed area
                ' evaluation and adds no block.
                F.COMB_LayerNames.SelectedItem = "Leer"
                F.CMD_Start.PerformClick()
            End Sub, Messages)
        Assert.Empty(Added)
        Assert.Contains("Keine Polylinien auf Layer 'Leer' gefunden", Messages)
        Assert.Contains("Fehler bei der Auswertung der Flächen", Messages)
    End Sub

    <Fact>
    Public Sub DrawingWithoutVolumeSurfaceDisablesStart()
        Host.Open("bare.txt")
        Dim Messages As String = Nothing
        ' The assertion runs inside the dialog. RunWithDialog rethrows anything that Act throws,
        ' so a Start button that is still enabled fails this test.
        Host.RunWithDialog(Of F_AN_Civil_M3WithinPoly)("AN_Civil_M3WithinPoly", Sub(F) Assert.False(F.CMD_Start.Enabled), Messages)
        Assert.Contains("Keine Mengen-DGMs in aktueller Zeichnung erkannt, Abbruch", Messages)
    End Sub

End Class
