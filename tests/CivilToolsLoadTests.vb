Imports ElviNor

Public Class CivilToolsLoadTests

    <Fact>
    Public Sub LoadingThePlugInWritesBannerAndCommandList()
        ' Host.Open returns what loading printed, and that output is where the banner and the
        ' command list appear.
        Dim Banner As String = Host.Open()
        Assert.Contains(" geladen. (c) 2010 by Max Beispiel", Banner)
        Assert.Contains(vbLf & "Verfügbare Befehle:" & vbLf & "    AN_Civil_AcQpLabelCreate (Erzeugt Höhenbeschriftungen an Querprofilen)", Banner)
    End Sub

    <Fact>
    Public Sub StyleObjectsCommandShowsTheDrawingsStylesOnEachAnalyse()
        Host.Open()
        Dim Trees As New List(Of String)
        Host.RunWithDialog(Of F_AN_Civil_StyleObjects)("AN_Civil_StyleObjects",
            Sub(F)
                ' Analysing twice must give the same tree, so a second run replaces the nodes
                ' rather than adding to them. Each tree is flattened as 'Parent[Child{first
                ' grandchild},...]'.
                For Click As Integer = 1 To 2
                    F.CMD_Analyse.PerformClick()
                    Trees.Add(String.Join(" ", F.TREE_Styles.Nodes.Cast(Of Windows.Forms.TreeNode).Select(
                        Function(N) N.Text & "[" & String.Join(",", N.Nodes.Cast(Of Windows.Forms.TreeNode).Select(Function(C) C.Text & "{" & C.Nodes(0).Text & "}")) & "]")))
                Next
            End Sub)
        Dim Expected As String = "AlignmentStyles[Bestand{Description = Achse Bestand},Standard{Description = Achse Standard}] " &
                                 "ProfileStyles[Gelaende{Description = Längenschnitt Gelände}] SurfaceStyles[Hoehenlinien{Description = Höhenlinien 1 m}]"
        Assert.Equal({Expected, Expected}, Trees)
    End Sub

End Class
