' Builds a read-only tree view of the Civil 3D style hierarchy by walking the document's
' StylesRoot with reflection. The Analyse button opens a transaction, then hands the root object
' to getDetails. getDetails turns each public property into a node: simple values become "Name =
' value" leaves, and objects, ObjectIds and enumerables become branches that it fills recursively.
' The two getPropertyItem overloads read properties by name, with or without an integer index, for
' the Count/Item fallback. The transaction is shared by every recursive call and is disposed only
' after the whole walk ends.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports ACAD_APP = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports AutoCAD_DB = Autodesk.AutoCAD.DatabaseServices.Database
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.Civil
Imports Autodesk.Civil.ApplicationServices 
Imports Autodesk.Civil.DatabaseServices 

Public Class F_AN_Civil_StyleObjects

    Private Sub F_AN_Civil_StyleObjects_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call fillStatBar()
    End Sub

    Private Sub fillStatBar()
        StatBar_ProductName.Text = My.Application.Info.ProductName
        StatBar_ModuleName.Text = "AN_Civil_AcQpIntPnts"
        StatBar_Copyright.Text = My.Application.Info.Copyright
        StatBar_ProductVersion.Text = "Vers.: " & My.Application.Info.Version.ToString(3)
    End Sub
    Private Sub CMD_Analyse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMD_Analyse.Click
        Dim objDoc As Autodesk.AutoCAD.ApplicationServices.Document = Nothing
        Dim objCDoc As Autodesk.Civil.ApplicationServices.CivilDocument = Nothing
        Dim TrAct As Autodesk.AutoCAD.DatabaseServices.Transaction = Nothing
        Try

            ' Clearing first makes each click rebuild the tree instead of appending a second copy.
            TREE_Styles.Nodes.Clear()

            objCDoc = ElviNor_CivilFunctions.AN_getCivilDoc()
            objDoc = ElviNor_AcadFunctions.AN_getActiveAcadDoc()
            ' The transaction is only used to open objects ForRead during the walk and is disposed
            ' in Finally without Commit.
            TrAct = objDoc.TransactionManager.StartTransaction()

            Dim civStyleN As Autodesk.Civil.DatabaseServices.Styles.StylesRoot
            civStyleN = objCDoc.Styles

            ' Sort runs after the whole tree is filled and orders siblings alphabetically at every
            ' level.
            Call Me.getDetails(civStyleN, TrAct, TREE_Styles.Nodes)
            TREE_Styles.Sort()
        Catch ex As System.Exception

        Finally
            ' Any exception in the walk is caught and dropped above, so a failure leaves whatever
            ' nodes were added before it.
            If Not TrAct Is Nothing Then
                TrAct.Dispose()
                TrAct = Nothing
            End If
            If Not objCDoc Is Nothing Then
                objCDoc = Nothing
            End If
            If Not objDoc Is Nothing Then
                objDoc = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds one node per public declared property of BaseObj to DestNodesColl and recurses into
    ''' non-simple values with the same transaction.
    ''' </summary>
    Private Sub getDetails(ByRef BaseObj As Object, ByRef TrAct As Autodesk.AutoCAD.DatabaseServices.Transaction, ByRef DestNodesColl As System.Windows.Forms.TreeNodeCollection)

        If Not BaseObj Is Nothing Then
            ' The types listed here add no nodes, so the recursion stops at databases, RX classes,
            ' block table records, layouts and versions.
            Select Case BaseObj.GetType().FullName
                Case GetType(Autodesk.AutoCAD.DatabaseServices.Database).FullName

                Case GetType(Autodesk.AutoCAD.Runtime.RXClass).FullName

                Case GetType(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord).FullName
                    Debug.Print("")
                Case GetType(Autodesk.AutoCAD.DatabaseServices.Layout).FullName

                Case GetType(System.Version).FullName

                Case Else
                    Try
                        Dim oneIsCollection As Boolean = False
                        Dim LastOneIsCollection As Boolean = False

                        ' DeclaredOnly limits the list to properties declared on the runtime type
                        ' itself; inherited ones are not shown.
                        Dim PIs As System.Reflection.PropertyInfo() = BaseObj.GetType.GetProperties(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)

                        For Each PI As System.Reflection.PropertyInfo In PIs

                            Dim objPValue As Object = Nothing
                            Try
                                ' A getter that throws, or an indexed property such as Item that
                                ' needs arguments, leaves Nothing here and becomes a "<nothing>"
                                ' node.
                                objPValue = BaseObj.GetType.InvokeMember(PI.Name, System.Reflection.BindingFlags.GetProperty, Nothing, BaseObj, New Object() {})
                            Catch ex As System.Exception
                                objPValue = Nothing
                            End Try

                            If Not objPValue Is Nothing Then
                                ' A non-null Count or Item marks BaseObj as a possible indexed
                                ' collection. Clearing LastOneIsCollection means only an
                                ' enumerable property processed after this point can suppress the
                                ' fallback below.
                                If (PI.Name = "Count" OrElse PI.Name = "Item") Then
                                    oneIsCollection = True
                                    LastOneIsCollection = False
                                End If

                                ' These are CLR type names, so "Int??" matches Int16, Int32 and
                                ' Int64. Testing String here keeps strings from reaching the
                                ' IEnumerable branch and being split into characters.
                                If PI.PropertyType.Name = "String" OrElse PI.PropertyType.Name = "Double" OrElse _
                                   PI.PropertyType.Name Like "Integer" OrElse PI.PropertyType.Name Like "Int??" OrElse _
                                   PI.PropertyType.Name = "Boolean" Then
                                    DestNodesColl.Add(PI.Name & " = " & objPValue.ToString())
                                ElseIf PI.PropertyType.Equals(GetType(Autodesk.AutoCAD.Colors.Color)) Then
                                    DestNodesColl.Add(PI.Name & " = " & objPValue.ToString())
                                ElseIf PI.PropertyType.Equals(GetType(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)) Then
                                    Debug.Print("")
                                ElseIf PI.PropertyType.Equals(GetType(Autodesk.AutoCAD.DatabaseServices.ObjectId)) Then
                                    ' The label uses the owning object's type name plus the handle
                                    ' in hex, so handle 255 shows as "(Handle = &hFF)". The opened
                                    ' object's properties become its children.
                                    Dim objId As Autodesk.AutoCAD.DatabaseServices.ObjectId = objPValue
                                    If objId.IsValid Then
                                        Try
                                            Dim objDbObj As Autodesk.AutoCAD.DatabaseServices.DBObject = TrAct.GetObject(objId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                                            Dim TreeItem As TreeNode = DestNodesColl.Add(BaseObj.GetType.Name & " (Handle = &h" & Hex(objId.Handle.Value) & ")")
                                            Call Me.getDetails(objDbObj, TrAct, TreeItem.Nodes)
                                        Catch ex As System.Exception
                                            DestNodesColl.Add(BaseObj.GetType.Name & " <nothing>")
                                        End Try
                                    Else
                                        DestNodesColl.Add(BaseObj.GetType.Name & " <nothing>")
                                    End If

                                ElseIf TypeOf objPValue Is System.Collections.IEnumerable Then
                                    ' Each item gets a child under a node named after the
                                    ' property. ObjectId items are opened ForRead first, and the
                                    ' label comes from a Name property if present, otherwise from
                                    ' the type name.
                                    Dim ColValueTreeItem As TreeNode = DestNodesColl.Add(PI.Name)
                                    For Each itemObj As Object In CType(objPValue, System.Collections.IEnumerable)
                                        Dim objDBObj As Object = Nothing
                                        If itemObj.GetType.Equals(GetType(Autodesk.AutoCAD.DatabaseServices.ObjectId)) Then
                                            objDBObj = TrAct.GetObject(itemObj, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                                        Else
                                            objDBObj = itemObj
                                        End If

                                        Dim objName = getPropertyItem(objDBObj, "Name")
                                        Dim ItemName As String = objDBObj.GetType.Name
                                        If Not objName Is Nothing Then
                                            ItemName = objName.ToString()
                                        End If

                                        Dim TreeItem As TreeNode = ColValueTreeItem.Nodes.Add(ItemName)
                                        Call Me.getDetails(objDBObj, TrAct, TreeItem.Nodes)
                                    Next
                                    ' An enumerable seen after the last Count/Item is taken to
                                    ' have already listed the items, so the indexed walk below is
                                    ' skipped.
                                    LastOneIsCollection = True
                                Else
                                    ' Any other non-null object becomes a branch named after the
                                    ' property and is expanded recursively.
                                    Dim PropNode As TreeNode = DestNodesColl.Add(PI.Name)
                                    Call Me.getDetails(objPValue, TrAct, PropNode.Nodes)
                                End If
                            Else
                                DestNodesColl.Add(PI.Name & " <nothing>")
                            End If
                        Next

                        ' Fallback for objects that expose Count and Item but were not listed
                        ' through an enumerable property: items are read one by one by integer
                        ' index.
                        If oneIsCollection AndAlso Not LastOneIsCollection Then
                            'Collection handle

                            Try
                                ' A missing Count returns Nothing, which converts to 0, so no
                                ' items are read. With Count = 3, Item(0), Item(1) and Item(2) are
                                ' added.
                                Dim Anzahl As Integer = getPropertyItem(BaseObj, "Count")

                                For i = 0 To Anzahl - 1
                                    Dim CollItem = getPropertyItem(BaseObj, "Item", i)
                                    Dim ColItemNode As TreeNode = DestNodesColl.Add("Item(" & i.ToString() & "): " & CollItem.GetType.Name)
                                    Call Me.getDetails(CollItem, TrAct, ColItemNode.Nodes)
                                    Debug.Print("")
                                Next
                            Catch ex As System.Exception
                                Debug.Print("")
                            End Try
                        End If
                    Catch ex As System.Exception
                        Debug.Print("")
                    End Try

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Returns the value of the first public property whose name matches case-insensitively, or
    ''' Nothing when none matches. Unlike getDetails, this search includes inherited properties.
    ''' </summary>
    Private Function getPropertyItem(ByRef Obj As Object, ByVal ItemName As String) As Object
        getPropertyItem = Nothing
        For Each PI As Reflection.PropertyInfo In Obj.GetType.GetProperties
            If PI.Name.ToUpper = ItemName.ToUpper Then
                getPropertyItem = PI.GetValue(Obj, Nothing)
                ' The jump leaves the loop at the first match, so later properties with the same
                ' name are never read.
                GoTo weiter
            End If
        Next
weiter:
    End Function
    ''' <summary>
    ''' Same as above, but only a match with a single Integer index counts, and it is read with
    ''' Index as that argument.
    ''' </summary>
    Private Function getPropertyItem(ByRef Obj As Object, ByVal ItemName As String, ByVal Index As Integer) As Object
        ' The argument array is built once and passed to whichever matching property is found.
        Dim IndexArgs As Object() = {Index}
        getPropertyItem = Nothing
        For Each PI As Reflection.PropertyInfo In Obj.GetType.GetProperties
            ' Requiring exactly one Integer index parameter skips a non-indexed property of the
            ' same name and Item variants keyed by other types.
            If PI.Name.ToUpper = ItemName.ToUpper AndAlso PI.GetIndexParameters.Length = 1 AndAlso PI.GetIndexParameters(0).ParameterType.Equals(GetType(Integer)) Then
                getPropertyItem = PI.GetValue(Obj, IndexArgs)
                GoTo weiter
            End If
        Next
weiter:
    End Function

End Class
