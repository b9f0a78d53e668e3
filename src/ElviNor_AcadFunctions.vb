Option Strict On 'disallows late binding
Option Explicit On 'requires variable declarations
Imports acApp = Autodesk.AutoCAD.ApplicationServices
Imports acDb = Autodesk.AutoCAD.DatabaseServices
Imports acEd = Autodesk.AutoCAD.EditorInput
Imports acGeom = Autodesk.AutoCAD.Geometry
Imports acTrans = Autodesk.AutoCAD.DatabaseServices.Transaction

''' <summary>
''' Shared helpers for the active AutoCAD document: command line output, model space, blocks and
''' their attributes, layers and curve selection. Name lists come back empty, not Nothing, when the
''' drawing holds none; access errors are reported through AN_SendMessage.
''' </summary>
Public Class ElviNor_AcadFunctions

	Friend Shared Function AN_getActiveAcadDoc() As acApp.Document
		Return acApp.Application.DocumentManager.MdiActiveDocument
	End Function
	''' <summary>
	''' Throws when no document is active, so callers can fall back to a message box.
	''' </summary>
	Friend Shared Function AN_getActiveAcadDocED() As acEd.Editor
		Return AN_getActiveAcadDoc().Editor
	End Function

	''' <summary>
	''' Writes the text to the command line, on a new line when NewLine is set. Does not catch:
	''' without an active document it throws, and callers show the text in a message box instead.
	''' </summary>
	Friend Shared Sub AN_SendMessage(ByRef ed As acEd.Editor, ByVal Message As String, ByVal NewLine As Boolean)
		If NewLine Then
			ed.WriteMessage(vbLf & Message)
		Else : ed.WriteMessage(Message)
		End If
	End Sub
	Friend Shared Sub AN_SendMessage(ByVal Message As String, ByVal NewLine As Boolean)
		AN_SendMessage(AN_getActiveAcadDocED(), Message, NewLine)
	End Sub

	Friend Shared Function AN_getModelSpace(ByRef db As acDb.Database, ByRef TrAct As acTrans, ByVal Mode As acDb.OpenMode) As acDb.BlockTableRecord
		Dim BlTab As acDb.BlockTable = CType(TrAct.GetObject(db.BlockTableId, acDb.OpenMode.ForRead), acDb.BlockTable)
		Return CType(TrAct.GetObject(BlTab(acDb.BlockTableRecord.ModelSpace), Mode), acDb.BlockTableRecord)
	End Function

	''' <summary>
	''' Appends a reference to BlDef at Pnt to ModSp in TrAct, with an attribute reference made from
	''' each of the definition's attribute definitions.
	''' </summary>
	Friend Shared Function AN_insertBlockRef(ByRef TrAct As acTrans, ByRef ModSp As acDb.BlockTableRecord, ByRef BlDef As acDb.BlockTableRecord, _
			ByVal Pnt As acGeom.Point3d, ByVal Scale As acGeom.Scale3d, ByVal Rotation As Double) As acDb.BlockReference
		Dim newBlRef As New acDb.BlockReference(Pnt, BlDef.ObjectId)
		newBlRef.ScaleFactors = Scale
		newBlRef.Rotation = Rotation
		ModSp.AppendEntity(newBlRef)
		TrAct.AddNewlyCreatedDBObject(newBlRef, True)

		For Each entID As acDb.ObjectId In BlDef
			Dim AttDef As acDb.AttributeDefinition = TryCast(TrAct.GetObject(entID, acDb.OpenMode.ForRead), acDb.AttributeDefinition)
			If Not AttDef Is Nothing Then
				Dim newAttRef As New acDb.AttributeReference()
				newAttRef.SetAttributeFromBlock(AttDef, newBlRef.BlockTransform)
				newBlRef.AttributeCollection.AppendAttribute(newAttRef)
				TrAct.AddNewlyCreatedDBObject(newAttRef, True)
			End If
		Next

		Return newBlRef
	End Function

	''' <summary>
	''' Sets the first attribute whose tag matches case-insensitively. False when the block
	''' reference has no such attribute.
	''' </summary>
	Friend Shared Function AN_setBlockAttValue(ByRef TrAct As acTrans, ByRef BlRef As acDb.BlockReference, ByVal AttName As String, ByVal Value As String) As Boolean
		For Each attID As acDb.ObjectId In BlRef.AttributeCollection
			Dim AttRef As acDb.AttributeReference = CType(TrAct.GetObject(attID, acDb.OpenMode.ForWrite), acDb.AttributeReference)
			If AttRef.Tag.ToUpper = AttName.ToUpper Then
				AttRef.TextString = Value
				Return True
			End If
		Next

		Return False
	End Function

	''' <summary>
	''' Selects every curve on the layer, in model space only when ModelSpaceOnly is set. Returns
	''' Nothing when there is none.
	''' </summary>
	Friend Shared Function AN_getCurvesByLayer(ByRef ed As acEd.Editor, ByVal LayerName As String, ByVal ModelSpaceOnly As Boolean) As acEd.SelectionSet
		Dim FilterValues As New List(Of acDb.TypedValue)
		FilterValues.Add(New acDb.TypedValue(CInt(acDb.DxfCode.Start), "ARC,CIRCLE,ELLIPSE,LINE,LWPOLYLINE,POLYLINE,SPLINE"))
		FilterValues.Add(New acDb.TypedValue(CInt(acDb.DxfCode.LayerName), LayerName))
		If ModelSpaceOnly Then FilterValues.Add(New acDb.TypedValue(CInt(acDb.DxfCode.LayoutName), "Model"))

		Dim SelResult As acEd.PromptSelectionResult = ed.SelectAll(New acEd.SelectionFilter(FilterValues.ToArray))
		If SelResult.Status = acEd.PromptStatus.OK Then Return SelResult.Value

		Return Nothing
	End Function

	''' <summary>
	''' With WithoutSpecialBlocks set, the names starting with "*" (model and paper space, anonymous
	''' blocks) are left out.
	''' </summary>
	Friend Shared Function AN_getBlockNames(ByVal WithoutSpecialBlocks As Boolean) As List(Of String)
		Dim newBlockNames As New List(Of String)
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = AN_getActiveAcadDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim BlTab As acDb.BlockTable = CType(newTrAct.GetObject(AcadDoc.Database.BlockTableId, acDb.OpenMode.ForRead), acDb.BlockTable)
			For Each entID As acDb.ObjectId In BlTab
				Dim BlDef As acDb.BlockTableRecord = CType(newTrAct.GetObject(entID, acDb.OpenMode.ForRead), acDb.BlockTableRecord)
				If Not WithoutSpecialBlocks OrElse Not BlDef.Name.StartsWith("*") Then
					newBlockNames.Add(BlDef.Name)
				End If
			Next
		Catch ex As Exception
			newBlockNames.Clear()
			AN_SendMessage("Fehler bei Zugriff auf Blöcke in Funktion 'ElviNor.ElviNor_AcadFunctions.AN_getBlockNames'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newBlockNames
	End Function

	''' <summary>
	''' The tags of the block definition's attribute definitions; empty for an unknown block.
	''' </summary>
	Friend Shared Function AN_getBlockDefAttributes(ByVal BlockName As String) As List(Of String)
		Dim newAttNames As New List(Of String)
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = AN_getActiveAcadDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim BlTab As acDb.BlockTable = CType(newTrAct.GetObject(AcadDoc.Database.BlockTableId, acDb.OpenMode.ForRead), acDb.BlockTable)
			If BlTab.Has(BlockName) Then
				Dim BlDef As acDb.BlockTableRecord = CType(newTrAct.GetObject(BlTab(BlockName), acDb.OpenMode.ForRead), acDb.BlockTableRecord)
				For Each entID As acDb.ObjectId In BlDef
					Dim AttDef As acDb.AttributeDefinition = TryCast(newTrAct.GetObject(entID, acDb.OpenMode.ForRead), acDb.AttributeDefinition)
					If Not AttDef Is Nothing Then newAttNames.Add(AttDef.Tag)
				Next
			End If
		Catch ex As Exception
			newAttNames.Clear()
			AN_SendMessage("Fehler bei Zugriff auf Block '" & BlockName & "' in Funktion 'ElviNor.ElviNor_AcadFunctions.AN_getBlockDefAttributes'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newAttNames
	End Function

	Friend Shared Function AN_getLayerNames() As List(Of String)
		Dim newLayerNames As New List(Of String)
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = AN_getActiveAcadDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim LayTab As acDb.LayerTable = CType(newTrAct.GetObject(AcadDoc.Database.LayerTableId, acDb.OpenMode.ForRead), acDb.LayerTable)
			For Each entID As acDb.ObjectId In LayTab
				Dim LayRec As acDb.LayerTableRecord = CType(newTrAct.GetObject(entID, acDb.OpenMode.ForRead), acDb.LayerTableRecord)
				newLayerNames.Add(LayRec.Name)
			Next
		Catch ex As Exception
			newLayerNames.Clear()
			AN_SendMessage("Fehler bei Zugriff auf Layer in Funktion 'ElviNor.ElviNor_AcadFunctions.AN_getLayerNames'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newLayerNames
	End Function
End Class
