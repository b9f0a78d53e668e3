' Finds Civil 3D alignments, their sample line groups, sample lines and profiles, and surfaces by
' name, matching without regard to case, inside a transaction the caller supplies. Name-list
' helpers wrap those lookups in a read-only transaction of their own on the active document and
' dispose it without committing. Three routines build on the lookups. One places elevation label
' blocks along sample lines, one builds a row per sample line with station, coordinates and
' profile elevation, and one writes cut and fill volumes of a volume surface for each closed
' polyline on a layer through the COM surface object. Most methods report errors through
' AN_SendMessage and return Nothing or False instead of throwing. Objects returned by the lookups
' were opened in the caller's transaction and are meant to be used while it is open.
Option Strict On 'disallows late binding
Option Explicit On 'requires variable declarations
Imports acApp = Autodesk.AutoCAD.ApplicationServices
Imports acDb = Autodesk.AutoCAD.DatabaseServices
Imports acDbFuncs = ElviNor.ElviNor_AcadFunctions
Imports acDbTF = ElviNor.ElviNor_CivilFunctionsInternal_DgmOffset
Imports acEd = Autodesk.AutoCAD.EditorInput
Imports acGeom = Autodesk.AutoCAD.Geometry
Imports acInt = Autodesk.AutoCAD.Interop
Imports acIntCom = Autodesk.AutoCAD.Interop.Common
Imports acTrans = Autodesk.AutoCAD.DatabaseServices.Transaction
Imports acTypedValue = Autodesk.AutoCAD.DatabaseServices.TypedValue
Imports clApp = Autodesk.Civil.ApplicationServices.CivilApplication
Imports clDoc = Autodesk.Civil.ApplicationServices.CivilDocument
Imports clEnt = Autodesk.Civil.DatabaseServices.Entity
Imports clLand = Autodesk.AECC.Interop.Land
Imports clL_Align = Autodesk.Civil.Land.DatabaseServices.Alignment
Imports clL_Prof = Autodesk.Civil.Land.DatabaseServices.Profile
Imports clL_Surf = Autodesk.Civil.Land.DatabaseServices.Surface
Imports clL_TinSurf = Autodesk.Civil.Land.DatabaseServices.TinSurface
Imports clL_SampleLineGroup = Autodesk.Civil.Land.DatabaseServices.SampleLineGroup
Imports clL_SampleLine = Autodesk.Civil.Land.DatabaseServices.SampleLine
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Every member is Shared and the class has no fields, so each call depends only on its arguments
''' and the active document.
''' </summary>
Public Class ElviNor_CivilFunctions

	''' <summary>
	''' Returns the first alignment in GetAlignmentIds order whose name equals AchsName, ignoring
	''' case, opened for read in TrAct. Returns Nothing when no alignment matches, when CivilDoc or
	''' AchsName is Nothing (the resulting exception is caught), or when an object cannot be read.
	''' </summary>
	Friend Shared Function AN_getAchse(ByRef CivilDoc As clDoc, ByRef TrAct As acTrans, ByVal AchsName As String) As clL_Align
		Dim newAchsObj As clL_Align = Nothing

		Try
			Dim AchsIDs As acDb.ObjectIdCollection = CivilDoc.GetAlignmentIds
			If Not AchsIDs Is Nothing AndAlso AchsIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In AchsIDs
					' Erased ids are skipped here even though GetObject below is allowed to open
					' erased objects, so an erased alignment never matches.
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkObj As clL_Align = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_Align)
						' Both sides are upper-cased, so "Achse 1" matches "ACHSE 1". If several
						' names differ only in case, the first in id order wins.
						If checkObj.Name.ToUpper = AchsName.ToUpper Then
							newAchsObj = checkObj
							Exit For
						End If
					End If
				Next
			End If
		Catch ex As Exception
			newAchsObj = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Achsen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getAchse'" & vbCrLf & ex.Message, True)
		End Try

		Return newAchsObj
	End Function
	''' <summary>
	''' Collects every non-erased alignment of the document, opened for read in TrAct. The caller
	''' must keep TrAct open while it uses the returned objects.
	''' </summary>
	Friend Shared Function AN_getAchsen(ByRef CivilDoc As clDoc, ByRef TrAct As acTrans) As acDb.DBObjectCollection
		Dim newAchsenCol As New acDb.DBObjectCollection

		Try
			Dim AchsIDs As acDb.ObjectIdCollection = CivilDoc.GetAlignmentIds
			If Not AchsIDs Is Nothing AndAlso AchsIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In AchsIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkAchs As acDb.DBObject = TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True)
						If Not checkAchs Is Nothing Then
							newAchsenCol.Add(checkAchs)
						End If
					End If
				Next
			End If
		Catch ex As Exception
			' Clearing drops the alignments gathered before the failure, so a caller never
			' receives a partial list. The Count check after the Try then turns the result into
			' Nothing.
			newAchsenCol.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Achsen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getAchsen'" & vbCrLf & ex.Message, True)
		End Try
		If newAchsenCol.Count = 0 Then newAchsenCol = Nothing

		Return newAchsenCol
	End Function
	''' <summary>
	''' Opens its own transaction only to read alignment names, and disposes it in Finally without
	''' committing. The alignment objects are not used after that point. The result is Nothing when
	''' no alignment exists or on error, never an empty Collection.
	''' </summary>
	Friend Shared Function AN_getAchsen_Names() As Collection
		Dim newAchsenColNames As New Collection
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim newAchsenCol As acDb.DBObjectCollection = AN_getAchsen(CivilDoc, newTrAct)
			If Not newAchsenCol Is Nothing AndAlso newAchsenCol.Count > 0 Then
				For Each checkAchse As clL_Align In newAchsenCol
					' Each name is stored with itself as key, so Contains checks the key. Keys of
					' a Visual Basic Collection compare without case, so names that differ only in
					' case are listed once.
					If Not newAchsenColNames.Contains(checkAchse.Name) Then
						newAchsenColNames.Add(checkAchse.Name, checkAchse.Name)
					End If
				Next
			End If
		Catch ex As Exception
			newAchsenColNames.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Achsen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getAchsen_Names'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try
		If newAchsenColNames.Count = 0 Then newAchsenColNames = Nothing

		Return newAchsenColNames
	End Function
	''' <summary>
	''' Works like AN_getAchse but searches the sample line groups of AchsObj. A Nothing AchsObj
	''' makes GetSampleLineGroupIds throw inside the Try, so the result is Nothing with a message.
	''' AN_getQpPointData relies on this when the alignment is missing.
	''' </summary>
	Friend Shared Function AN_getQpLinGruppe(ByRef TrAct As acTrans, ByVal AchsObj As clL_Align, ByVal QpLinGruppenName As String) As clL_SampleLineGroup
		Dim newQpLinGruppenObj As clL_SampleLineGroup = Nothing

		Try
			Dim QpLinGruppenIDs As acDb.ObjectIdCollection = AchsObj.GetSampleLineGroupIds
			If Not QpLinGruppenIDs Is Nothing AndAlso QpLinGruppenIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In QpLinGruppenIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkObj As clL_SampleLineGroup = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_SampleLineGroup)
						If checkObj.Name.ToUpper = QpLinGruppenName.ToUpper Then
							newQpLinGruppenObj = checkObj
							Exit For
						End If
					End If
				Next
			End If
		Catch ex As Exception
			newQpLinGruppenObj = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Achsen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLinGruppe'" & vbCrLf & ex.Message, True)
		End Try

		Return newQpLinGruppenObj
	End Function
	''' <summary>
	''' Returns every non-erased sample line group of AchsObj opened in TrAct, or Nothing when there
	''' are none or an object fails to open or cast.
	''' </summary>
	Friend Shared Function AN_getQpLinGruppen(ByRef TrAct As acTrans, ByRef AchsObj As clL_Align) As acDb.DBObjectCollection
		Dim newQpLinGruppenCol As New acDb.DBObjectCollection

		Try
			Dim QpLinGruppenIDs As acDb.ObjectIdCollection = AchsObj.GetSampleLineGroupIds
			If Not QpLinGruppenIDs Is Nothing AndAlso QpLinGruppenIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In QpLinGruppenIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkQpLinGruppe As clL_SampleLineGroup = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_SampleLineGroup)
						newQpLinGruppenCol.Add(checkQpLinGruppe)
					End If
				Next
			End If
		Catch ex As Exception
			newQpLinGruppenCol.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf QP-Liniengruppen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLinGruppen'" & vbCrLf & ex.Message, True)
		End Try
		If newQpLinGruppenCol.Count = 0 Then newQpLinGruppenCol = Nothing

		Return newQpLinGruppenCol
	End Function
	''' <summary>
	''' Lists the sample line group names of the alignment named AchsName, using a transaction
	''' opened and disposed here.
	''' </summary>
	Friend Shared Function AN_getQpLinGruppen_Names(ByVal AchsName As String) As Collection
		Dim newQpLinGruppenColNames As New Collection
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			' When the alignment is not found, newAchse is Nothing. AN_getQpLinGruppen then fails
			' inside its own Try, reports, and returns Nothing, so this method also ends with
			' Nothing.
			Dim newAchse As clL_Align = AN_getAchse(CivilDoc, newTrAct, AchsName)
			Dim newQpLinGruppenCol As acDb.DBObjectCollection = AN_getQpLinGruppen(newTrAct, newAchse)
			If Not newQpLinGruppenCol Is Nothing AndAlso newQpLinGruppenCol.Count > 0 Then
				For Each checkObj As clL_SampleLineGroup In newQpLinGruppenCol
					If Not newQpLinGruppenColNames.Contains(checkObj.Name) Then
						newQpLinGruppenColNames.Add(checkObj.Name)
					End If
				Next
			End If
		Catch ex As Exception
			newQpLinGruppenColNames.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf QP-Liniengruppen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLinGruppen_Names'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try
		If newQpLinGruppenColNames.Count = 0 Then newQpLinGruppenColNames = Nothing

		Return newQpLinGruppenColNames
	End Function
	''' <summary>
	''' Opens every non-erased sample line of the group in TrAct. The caller keeps the transaction
	''' that owns these objects. Nothing when the group has no sample lines.
	''' </summary>
	Friend Shared Function AN_getQpLinien(ByRef TrAct As acTrans, ByVal QpLinGruppe As clL_SampleLineGroup) As acDb.DBObjectCollection
		Dim newQpLinienCol As New acDb.DBObjectCollection

		Try
			Dim QpLinIDs As acDb.ObjectIdCollection = QpLinGruppe.GetSampleLineIds
			If Not QpLinIDs Is Nothing AndAlso QpLinIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In QpLinIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkObj As clL_SampleLine = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_SampleLine)
						newQpLinienCol.Add(checkObj)
					End If
				Next
			End If
		Catch ex As Exception
			newQpLinienCol.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf QP-Linien der Gruppe '" & QpLinGruppe.Name & "' in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLinien'" & vbCrLf & ex.Message, True)
		End Try
		If newQpLinienCol.Count = 0 Then newQpLinienCol = Nothing

		Return newQpLinienCol
	End Function

	''' <summary>
	''' Returns the first profile of AchsObj whose name equals LaengenschnittName, ignoring case, or
	''' Nothing. A Nothing AchsObj ends in the Catch, as in AN_getQpLinGruppe.
	''' </summary>
	Friend Shared Function AN_getLaengenschnitt(ByRef TrAct As acTrans, ByVal AchsObj As clL_Align, ByVal LaengenschnittName As String) As clL_Prof
		Dim newLaengenschnittObj As clL_Prof = Nothing

		Try
			Dim LaengenIDs As acDb.ObjectIdCollection = AchsObj.GetProfileIds
			If Not LaengenIDs Is Nothing AndAlso LaengenIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In LaengenIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkObj As clL_Prof = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_Prof)
						If checkObj.Name.ToUpper = LaengenschnittName.ToUpper Then
							newLaengenschnittObj = checkObj
							Exit For
						End If
					End If
				Next
			End If
		Catch ex As Exception
			newLaengenschnittObj = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Achsen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLinGruppe'" & vbCrLf & ex.Message, True)
		End Try

		Return newLaengenschnittObj
	End Function
	''' <summary>
	''' Returns every non-erased profile of AchsObj opened in TrAct, or Nothing when there are none.
	''' </summary>
	Friend Shared Function AN_getLaengenschnitte(ByRef TrAct As acTrans, ByRef AchsObj As clL_Align) As acDb.DBObjectCollection
		Dim newLaengenschnittCol As New acDb.DBObjectCollection

		Try
			Dim LaengenschnittIDs As acDb.ObjectIdCollection = AchsObj.GetProfileIds
			If Not LaengenschnittIDs Is Nothing AndAlso LaengenschnittIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In LaengenschnittIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkLaengenschnitte As clL_Prof = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_Prof)
						newLaengenschnittCol.Add(checkLaengenschnitte)
					End If
				Next
			End If
		Catch ex As Exception
			newLaengenschnittCol.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Längenschnitte in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getLaengenschnitte'" & vbCrLf & ex.Message, True)
		End Try
		If newLaengenschnittCol.Count = 0 Then newLaengenschnittCol = Nothing

		Return newLaengenschnittCol
	End Function
	''' <summary>
	''' Lists the profile names of the alignment named AchsName, using a transaction opened and
	''' disposed here. A missing alignment leads to Nothing, as in AN_getQpLinGruppen_Names.
	''' </summary>
	Friend Shared Function AN_getLaengenschnitte_Names(ByVal AchsName As String) As Collection
		Dim newLaengenschnitteColNames As New Collection
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim newAchse As clL_Align = AN_getAchse(CivilDoc, newTrAct, AchsName)
			Dim newLaengenschnitteCol As acDb.DBObjectCollection = AN_getLaengenschnitte(newTrAct, newAchse)
			If Not newLaengenschnitteCol Is Nothing AndAlso newLaengenschnitteCol.Count > 0 Then
				For Each checkObj As clL_Prof In newLaengenschnitteCol
					If Not newLaengenschnitteColNames.Contains(checkObj.Name) Then
						newLaengenschnitteColNames.Add(checkObj.Name)
					End If
				Next
			End If
		Catch ex As Exception
			newLaengenschnitteColNames.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Längenschnitte in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getLaengenschnitte_Names'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try
		If newLaengenschnitteColNames.Count = 0 Then newLaengenschnitteColNames = Nothing

		Return newLaengenschnitteColNames
	End Function

	''' <summary>
	''' Inserts one label block at the surface elevation below Pnt and writes that elevation into
	''' attribute AttName. There is no Try here, so an exception from the elevation query or the
	''' insertion reaches the caller. AN_getQpLabels treats any such exception as a point off the
	''' surface. Returns False when the insertion gives Nothing or the attribute setter returns
	''' False.
	''' </summary>
	Friend Shared Function AN_setDgmHeightLabel(ByRef TrAct As acTrans, ByRef ModSp As acDb.BlockTableRecord, _
			ByRef DGM As clL_Surf, ByVal Pnt As acGeom.Point3d, ByRef BlDef As acDb.BlockTableRecord, _
			ByVal AttName As String, ByVal DecPlaces As Integer) As Boolean
		Dim retOK As Boolean = True

		' Only Pnt.X and Pnt.Y are used. Pnt.Z is replaced by the surface elevation, so the block
		' sits on the surface in 3D.
		Dim eleVal As Double = DGM.FindElevationAtXY(Pnt.X, Pnt.Y)
		Dim insertPnt As New acGeom.Point3d(Pnt.X, Pnt.Y, eleVal)
		Dim newBlRef As acDb.BlockReference = acDbFuncs.AN_insertBlockRef(TrAct, ModSp, BlDef, insertPnt, New acGeom.Scale3d(1, 1, 1), 0)
		If Not newBlRef Is Nothing Then
			' DecPlaces builds the pattern: 2 gives "0.00", so an elevation of 123.456 is written
			' as "123.46". Format uses the current culture's decimal separator.
			retOK = acDbFuncs.AN_setBlockAttValue(TrAct, newBlRef, AttName, Format(eleVal, "0." & StrDup(DecPlaces, "0")))
		Else : retOK = False
		End If

		Return retOK
	End Function

	''' <summary>
	''' Labels the surface elevation (AN_setDgmHeightLabel) along every sample line of the group,
	''' at the chosen kinds of points: at offsets 0, ±DistOffset, ±2·DistOffset … from where the
	''' sample line crosses the alignment, out to its ends (none when DistOffset is 0 or less); at
	''' its vertices; where it crosses the surface's breaklines in plan. A point within 0.001 of one
	''' already taken is labelled once, and a point off the surface is reported and skipped. All
	''' labels go into one transaction, committed at the end. False when the alignment, group,
	''' surface or block is not found or a label fails.
	''' </summary>
	Friend Shared Function AN_getQpLabels(ByVal AchsName As String, ByVal QpLinGruppenName As String, ByVal DgmName As String, _
			ByVal BlockName As String, ByVal AttName As String, ByVal DecPlaces As Integer, _
			ByVal LabelOnInterval As Boolean, ByVal DistOffset As Double, _
			ByVal LabelOnBreaklineIntersections As Boolean, ByVal LabelOnVertizes As Boolean) As Boolean
		Dim retOK As Boolean = True
		Dim newTrAct As acTrans = Nothing
		' Stays Nothing when the document was already locked, so Finally releases only a lock this
		' method took itself.
		Dim acDocLock As acApp.DocumentLock = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			' The commands run in the session context, so the document is locked for the writes
			' here, unless a caller already holds a lock.
			If AcadDoc.LockMode() = acApp.DocumentLockMode.NotLocked Then
				acDocLock = AcadDoc.LockDocument()
			End If
			newTrAct = AcadDoc.TransactionManager.StartTransaction()

			Dim newAchse As clL_Align = AN_getAchse(CivilDoc, newTrAct, AchsName)
			Dim newQpLinGruppe As clL_SampleLineGroup = Nothing
			' The group is searched only under a found alignment, so a missing alignment produces
			' one message instead of a second one about the group.
			If Not newAchse Is Nothing Then newQpLinGruppe = AN_getQpLinGruppe(newTrAct, newAchse, QpLinGruppenName)
			' AN_getDgm returns Nothing for a surface that exists but is not a TIN surface, after
			' its own message. The check below then reports it as not found as well.
			Dim newDgm As clL_TinSurf = AN_getDgm(CivilDoc, newTrAct, DgmName)
			Dim BlTab As acDb.BlockTable = CType(newTrAct.GetObject(AcadDoc.Database.BlockTableId, acDb.OpenMode.ForRead), acDb.BlockTable)
			Dim BlDef As acDb.BlockTableRecord = Nothing
			If BlTab.Has(BlockName) Then BlDef = CType(newTrAct.GetObject(BlTab(BlockName), acDb.OpenMode.ForRead), acDb.BlockTableRecord)

			' All four checks run before retOK is tested, so every missing input is reported in a
			' single run.
			If newAchse Is Nothing Then acDbFuncs.AN_SendMessage("Achse '" & AchsName & "' nicht gefunden", True) : retOK = False
			If Not newAchse Is Nothing AndAlso newQpLinGruppe Is Nothing Then acDbFuncs.AN_SendMessage("QP-Liniengruppe '" & QpLinGruppenName & "' an Achse '" & AchsName & "' nicht gefunden", True) : retOK = False
			If newDgm Is Nothing Then acDbFuncs.AN_SendMessage("TIN-DGM '" & DgmName & "' nicht gefunden", True) : retOK = False
			If BlDef Is Nothing Then acDbFuncs.AN_SendMessage("Block '" & BlockName & "' nicht gefunden", True) : retOK = False

			If retOK Then
				' Model space is opened for write in the same transaction, so all inserted labels
				' commit or roll back together.
				Dim ModSp As acDb.BlockTableRecord = acDbFuncs.AN_getModelSpace(AcadDoc.Database, newTrAct, acDb.OpenMode.ForWrite)

				' Breaklines are reduced to XY polylines once per call and reused for every sample
				' line. Each breakline stays a separate list, so no intersection is computed
				' across the gap between two breaklines.
				Dim Bruchkanten As New List(Of List(Of acGeom.Point2d))
				For Each BlOp As Autodesk.Civil.Land.DatabaseServices.SurfaceOperationAddBreakline In newDgm.BreaklinesDefinition
					For Each Bruchkante As Autodesk.Civil.Land.DatabaseServices.SurfaceBreakline In BlOp.BreaklineSet
						Dim BkPnts As New List(Of acGeom.Point2d)
						For Each BkPnt As acGeom.Point3d In Bruchkante.Vertices3D
							BkPnts.Add(New acGeom.Point2d(BkPnt.X, BkPnt.Y))
						Next
						Bruchkanten.Add(BkPnts)
					Next
				Next

				' AN_getQpLinien returns Nothing, not an empty collection, for a group without
				' sample lines. That case commits an unchanged transaction.
				Dim newQpLinienCol As acDb.DBObjectCollection = AN_getQpLinien(newTrAct, newQpLinGruppe)
				If Not newQpLinienCol Is Nothing Then
					For Each newQpLinie As clL_SampleLine In newQpLinienCol
						' The sample line is handled as a plan polyline through its vertices. The
						' interval and intersection geometry below works only in XY.
						Dim QpPnts As New List(Of acGeom.Point2d)
						For Each QpVertex As Autodesk.Civil.Land.DatabaseServices.SampleLineVertex In newQpLinie.Vertices
							QpPnts.Add(New acGeom.Point2d(QpVertex.Location.X, QpVertex.Location.Y))
						Next
						' A new list is created for each sample line, so duplicates are removed
						' only within one line. A point shared by two sample lines is labelled
						' once per line.
						Dim LabelPnts As New List(Of acGeom.Point2d)

						If LabelOnInterval AndAlso DistOffset > 0 Then
							' The sample line crosses the alignment at its station, so the offsets are
							' measured along the sample line from the alignment's point there.
							Dim Stat As Double = CType(newQpLinie.AcadObject, clLand.AeccSampleLine).Station
							' Subtracting StartingStation turns the station into a length along
							' the base curve. For example, StartingStation 1000 and Stat 1025 give
							' the point 25 along the curve.
							Dim AchsPnt As acGeom.Point3d = newAchse.BaseCurve.GetPointAtDist(Stat - newAchse.StartingStation)
							' DistAchse is the length along the sample line to the point nearest
							' the alignment point, which is where offset 0 is measured from.
							Dim DistAchse As Double = getDistAlong2D(QpPnts, New acGeom.Point2d(AchsPnt.X, AchsPnt.Y))
							Dim QpLength As Double = 0
							' QpLength is the summed length of the sample line's segments, the far
							' end for the interval loop.
							For cnt As Integer = 0 To QpPnts.Count - 2
								QpLength += QpPnts(cnt).GetDistanceTo(QpPnts(cnt + 1))
							Next
							' The small addition keeps an end that lies a whole number of intervals
							' away from being lost to rounding.
							For cnt As Integer = -CInt(Math.Floor(DistAchse / DistOffset + 0.000000001)) To CInt(Math.Floor((QpLength - DistAchse) / DistOffset + 0.000000001))
								' getPointAtDist2D keeps each length on the line. addLabelPnt2D
								' drops a point that coincides with an earlier one.
								addLabelPnt2D(LabelPnts, getPointAtDist2D(QpPnts, DistAchse + cnt * DistOffset))
							Next
						End If

						' The vertices include both ends of the sample line, so the ends are
						' labelled here even when the interval misses them.
						If LabelOnVertizes Then
							For Each QpPnt As acGeom.Point2d In QpPnts
								addLabelPnt2D(LabelPnts, QpPnt)
							Next
						End If

						If LabelOnBreaklineIntersections Then
							For Each BkPnts As List(Of acGeom.Point2d) In Bruchkanten
								' Intersections are found in plan only. The label height comes
								' from the surface at that XY, not from the breakline's own Z.
								For Each SchnittPnt As acGeom.Point2d In getIntersections2D(QpPnts, BkPnts)
									addLabelPnt2D(LabelPnts, SchnittPnt)
								Next
							Next
						End If

						' Points are labelled in the order they were collected: interval points,
						' then vertices, then breakline intersections.
						For Each LabelPnt As acGeom.Point2d In LabelPnts
							' The inner Try lets one failed point be reported and skipped while
							' the remaining points of this and later sample lines are still
							' labelled.
							Try
								' Z is passed as 0 because AN_setDgmHeightLabel replaces it with
								' the surface elevation.
								If Not AN_setDgmHeightLabel(newTrAct, ModSp, CType(newDgm, clL_Surf), New acGeom.Point3d(LabelPnt.X, LabelPnt.Y, 0), BlDef, AttName, DecPlaces) Then
									acDbFuncs.AN_SendMessage("Attribut '" & AttName & "' in Block '" & BlockName & "' nicht gefunden", True)
									retOK = False
								End If
							Catch ex As Exception
								acDbFuncs.AN_SendMessage("Punkt (" & Format(LabelPnt.X, "0.000") & " / " & Format(LabelPnt.Y, "0.000") & ") der QP-Linie '" & newQpLinie.Name & "' liegt außerhalb des DGMs '" & DgmName & "', übersprungen", True)
							End Try
						Next
					Next
				End If

				' Commit is reached even when a label inside the loop set retOK to False. Those
				' inserted blocks are kept and the method still returns False.
				newTrAct.Commit()
			End If
		Catch ex As Exception
			' Any exception outside the per-point Try skips the Commit, so disposing the
			' transaction in Finally discards every label inserted so far.
			retOK = False
			acDbFuncs.AN_SendMessage("Fehler bei Erstellung der Höhenbeschriftungen in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getQpLabels'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
			' The lock is released only after the transaction has been disposed, so the writes
			' finish while the document is still locked.
			If Not acDocLock Is Nothing Then acDocLock.Dispose() : acDocLock = Nothing
		End Try

		Return retOK
	End Function
	''' <summary>
	''' Adds Pnt unless a point within 0.001 of it is already in the list.
	''' </summary>
	Private Shared Sub addLabelPnt2D(ByVal LabelPnts As List(Of acGeom.Point2d), ByVal Pnt As acGeom.Point2d)
		For Each LabelPnt As acGeom.Point2d In LabelPnts
			' The tolerance is 0.001 in drawing units, measured in plan. The scan is linear, so
			' the cost grows with the square of the number of points per sample line.
			If LabelPnt.GetDistanceTo(Pnt) < 0.001 Then Return
		Next
		LabelPnts.Add(Pnt)
	End Sub
	''' <summary>
	''' Length along the polyline through Pnts up to the point on it nearest Pnt.
	''' </summary>
	Private Shared Function getDistAlong2D(ByVal Pnts As List(Of acGeom.Point2d), ByVal Pnt As acGeom.Point2d) As Double
		' With fewer than two points the loop does not run and the result is 0.
		Dim minAbstand As Double = Double.MaxValue
		Dim retDist As Double = 0
		Dim Gelaufen As Double = 0
		For cnt As Integer = 0 To Pnts.Count - 2
			Dim Segment As acGeom.Vector2d = Pnts(cnt).GetVectorTo(Pnts(cnt + 1))
			' Share of the segment up to the foot of the perpendicular, held within the segment.
			Dim Anteil As Double = 0
			' Example: segment (0,0)-(10,0) and Pnt (4,3) give dot product 40 over squared length
			' 100, so Anteil is 0.4. The foot is (4,0), at distance 3. A zero-length segment keeps
			' Anteil at 0.
			If Segment.Length > 0 Then Anteil = Math.Max(0, Math.Min(1, Pnts(cnt).GetVectorTo(Pnt).DotProduct(Segment) / (Segment.Length * Segment.Length)))
			Dim Abstand As Double = (Pnts(cnt) + Segment * Anteil).GetDistanceTo(Pnt)
			' The strict comparison keeps the earlier segment on a tie, such as a point equally
			' near two segments that meet at a vertex.
			If Abstand < minAbstand Then minAbstand = Abstand : retDist = Gelaufen + Anteil * Segment.Length
			Gelaufen += Segment.Length
		Next
		Return retDist
	End Function
	''' <summary>
	''' The point at length Dist along the polyline through Pnts; past the end, its last point.
	''' </summary>
	Private Shared Function getPointAtDist2D(ByVal Pnts As List(Of acGeom.Point2d), ByVal Dist As Double) As acGeom.Point2d
		' Zero-length segments are skipped. A negative Dist returns the first point because
		' Math.Max clamps the share to 0.
		Dim Gelaufen As Double = 0
		For cnt As Integer = 0 To Pnts.Count - 2
			Dim Segment As acGeom.Vector2d = Pnts(cnt).GetVectorTo(Pnts(cnt + 1))
			If Segment.Length > 0 AndAlso Dist <= Gelaufen + Segment.Length Then
				' Example: points (0,0), (10,0), (10,10) and Dist 15. The first segment ends at
				' length 10, so the second gives (10,0) plus half of (0,10), which is (10,5).
				Return Pnts(cnt) + Segment * (Math.Max(0, Dist - Gelaufen) / Segment.Length)
			End If
			Gelaufen += Segment.Length
		Next
		Return Pnts(Pnts.Count - 1)
	End Function
	''' <summary>
	''' The points where a segment of the one polyline crosses or touches a segment of the other, in
	''' plan. Parallel segments give none.
	''' </summary>
	Private Shared Function getIntersections2D(ByVal PntsA As List(Of acGeom.Point2d), ByVal PntsB As List(Of acGeom.Point2d)) As List(Of acGeom.Point2d)
		Dim retPnts As New List(Of acGeom.Point2d)
		For cntA As Integer = 0 To PntsA.Count - 2
			Dim SegA As acGeom.Vector2d = PntsA(cntA).GetVectorTo(PntsA(cntA + 1))
			For cntB As Integer = 0 To PntsB.Count - 2
				Dim SegB As acGeom.Vector2d = PntsB(cntB).GetVectorTo(PntsB(cntB + 1))
				' Nenner is the 2D cross product of the two segment vectors. A value near 0 means
				' the segments are parallel or collinear, and such pairs are skipped.
				Dim Nenner As Double = SegA.X * SegB.Y - SegA.Y * SegB.X
				If Math.Abs(Nenner) < 0.000000001 Then Continue For
				Dim AB As acGeom.Vector2d = PntsA(cntA).GetVectorTo(PntsB(cntB))
				' AnteilA and AnteilB are the shares along segment A and segment B where their
				' supporting lines meet. The crossing lies on both segments only when both shares
				' are within 0 to 1.
				Dim AnteilA As Double = (AB.X * SegB.Y - AB.Y * SegB.X) / Nenner
				Dim AnteilB As Double = (AB.X * SegA.Y - AB.Y * SegA.X) / Nenner
				' The 1e-9 margin accepts crossings exactly at segment ends. A crossing at a
				' shared vertex can therefore be returned twice, which addLabelPnt2D later
				' removes. Example: A (0,0)-(10,0) and B (5,-5)-(5,5) give Nenner 100 and both
				' shares 0.5, so the point is (5,0).
				If AnteilA >= -0.000000001 AndAlso AnteilA <= 1.000000001 AndAlso AnteilB >= -0.000000001 AndAlso AnteilB <= 1.000000001 Then
					retPnts.Add(PntsA(cntA) + SegA * AnteilA)
				End If
			Next
		Next
		Return retPnts
	End Function

	''' <summary>
	''' Builds one row per sample line in GetSampleLineIds order. Each row is an Object array of six
	''' elements: name, station, X and Y of the alignment point at that station, profile elevation,
	''' and a True flag. Numbers are returned as strings with the chosen decimal separator. The
	''' result is Nothing when the alignment or group is missing, when there are no sample lines, or
	''' on error.
	''' </summary>
	Friend Shared Function AN_getQpPointData(ByVal AchsName As String, _
																					 ByVal QpLinGruppe As String, _
																					 ByVal LaengenschnittName As String, _
																					 ByVal DecPlacesCoords As Integer, _
																					 ByVal DecPlacesHeight As Integer, _
																					 ByVal DecSep As String) As Collection
		Dim newDatenCol As New Collection
		Dim newTrAct As acTrans = Nothing

		Try
			' A blank or whitespace separator falls back to ".". DecSep must not be Nothing,
			' because Trim would throw and the Catch would return Nothing.
			Dim usedDecSep As String = DecSep.Trim
			If usedDecSep.Length = 0 Then usedDecSep = "."
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim newAchse As clL_Align = AN_getAchse(CivilDoc, newTrAct, AchsName)
			' With a Nothing alignment this returns Nothing through its own Catch, so the row loop
			' below is skipped.
			Dim newQpLinGruppe As clL_SampleLineGroup = AN_getQpLinGruppe(newTrAct, newAchse, QpLinGruppe)
			Dim newLaengenschnitt As clL_Prof = AN_getLaengenschnitt(newTrAct, newAchse, LaengenschnittName)
			Dim ap As clLand.AeccProfile = Nothing
			' The profile is optional. Without one, every row keeps Nothing as its elevation.
			If Not newLaengenschnitt Is Nothing Then ap = CType(newLaengenschnitt.AcadObject, clLand.AeccProfile)
			If Not newAchse Is Nothing AndAlso Not newQpLinGruppe Is Nothing Then
				Dim newQpLinienCol As acDb.DBObjectCollection = AN_getQpLinien(newTrAct, newQpLinGruppe)
				If Not newQpLinienCol Is Nothing AndAlso newQpLinienCol.Count > 0 Then
					For Each newQpLinie As clL_SampleLine In newQpLinienCol
						' The upper bound 5 gives six elements, indices 0 to 5.
						Dim newDatenSatz(5) As Object
						'daten initialisieren
						newDatenSatz(0) = "" : newDatenSatz(1) = "" : newDatenSatz(2) = "" : newDatenSatz(3) = "" : newDatenSatz(4) = "" : newDatenSatz(5) = True
						newDatenSatz(0) = newQpLinie.Name '1. Spalte = name
						newDatenSatz(1) = "" '2. Spalte = station
						newDatenSatz(2) = 0 '3. Spalte = Rechtswert
						newDatenSatz(3) = 0 '4. Spalte = Hochwert
						newDatenSatz(4) = Nothing '5. Spalte = Höhe
						newDatenSatz(5) = True

						'Daten übertragen
						Dim p As clLand.AeccSampleLine = CType(newQpLinie.AcadObject, clLand.AeccSampleLine)
						Dim Stat As Double = p.Station
						' Format uses the current culture's separator. Replacing "," with "." and
						' then "." with usedDecSep makes the output independent of the culture.
						' For example, "12,50" becomes "12.50" and, with DecSep ",", becomes
						' "12,50" again. The "0.00" pattern has no group separators, so only the
						' decimal separator is affected.
						newDatenSatz(1) = Format(Stat, "0." & StrDup(DecPlacesCoords, "0")).Replace(",", ".").Replace(".", usedDecSep)
						' The coordinates are those of the alignment point at the sample line's
						' station, not of the sample line's vertices.
						Dim RW_HW_Pnt As acGeom.Point3d = newAchse.BaseCurve.GetPointAtDist(Stat - newAchse.StartingStation)
						newDatenSatz(2) = Format(RW_HW_Pnt.X, "0." & StrDup(DecPlacesCoords, "0")).Replace(",", ".").Replace(".", usedDecSep)
						newDatenSatz(3) = Format(RW_HW_Pnt.Y, "0." & StrDup(DecPlacesCoords, "0")).Replace(",", ".").Replace(".", usedDecSep)
						' The elevation comes from the COM profile object at the same station used
						' for the coordinates.
						If Not ap Is Nothing Then newDatenSatz(4) = Format(ap.ElevationAt(Stat), "0." & StrDup(DecPlacesHeight, "0")).Replace(",", ".").Replace(".", usedDecSep)

						' Rows are added without keys, so callers read them by position in
						' GetSampleLineIds order.
						newDatenCol.Add(newDatenSatz)
					Next
				End If
			End If
		Catch ex As Exception
			newDatenCol.Clear()
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf Längenschnitte in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getLaengenschnitte_Names'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try
		If newDatenCol.Count = 0 Then newDatenCol = Nothing

		Return newDatenCol
	End Function

	''' <summary>
	''' Returns the active Civil document, or Nothing with a message when there is none. Callers do
	''' not test the result, so a Nothing document surfaces as an exception inside their own Try
	''' blocks.
	''' </summary>
	Friend Shared Function AN_getCivilDoc() As clDoc
		Dim retCivilDoc As clDoc = Nothing

		Try
			Dim curCivilDoc As clDoc = clApp.ActiveDocument
			If Not curCivilDoc Is Nothing Then
				retCivilDoc = curCivilDoc
			Else
				acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf aktuelles Civil-Dokument in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getCivilDoc'", True)
			End If
		Catch ex As Exception
			retCivilDoc = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf aktuelles Civil-Dokument in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getCivilDoc'" & vbCrLf & ex.Message, True)
		End Try

		Return retCivilDoc
	End Function

	''' <summary>
	''' Overload for callers without a transaction. It runs the TIN lookup in a read transaction
	''' opened here and disposed before returning, and returns the result as the base surface type.
	''' Nothing when the surface is missing, is not a TIN surface, or on error.
	''' </summary>
	Friend Shared Function AN_getDgm(ByVal DgmName As String) As clL_Surf
		Dim newSurface As clL_Surf = Nothing
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			newSurface = AN_getDgm(CivilDoc, newTrAct, DgmName)
		Catch ex As Exception
			newSurface = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf DGM's in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getDgm'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newSurface
	End Function
	''' <summary>
	''' Returns the first surface whose name matches DgmName, ignoring case, but only if it is a TIN
	''' surface.
	''' </summary>
	Friend Shared Function AN_getDgm(ByRef CivilDoc As clDoc, ByRef TrAct As acTrans, ByVal DgmName As String) As clL_TinSurf
		Dim newDgm As clL_TinSurf = Nothing

		Try
			Dim DgmIDs As acDb.ObjectIdCollection = CivilDoc.GetSurfaceIds()
			If Not DgmIDs Is Nothing AndAlso DgmIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In DgmIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkDGM As clL_Surf = CType(TrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_Surf)
						If checkDGM.Name.ToUpper = DgmName.ToUpper Then
							' A matching surface that is not a TIN surface still ends the search
							' through Exit For. A later TIN surface with the same name is
							' therefore never considered.
							If Not TryCast(checkDGM, clL_TinSurf) Is Nothing Then
								newDgm = CType(checkDGM, clL_TinSurf)
							Else : acDbFuncs.AN_SendMessage("DGM '" & DgmName & "' ist kein TIN-Gelände (trianguliertes DGM)", True)
							End If
							Exit For
						End If
					End If
				Next
			End If
		Catch ex As Exception
			newDgm = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf DGM's in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getDgm'" & vbCrLf & ex.Message, True)
		End Try

		Return newDgm
	End Function
	''' <summary>
	''' Lists surface names, optionally only volume surfaces. Unlike the Collection-returning name
	''' helpers, it returns an empty list when nothing matches and Nothing only on error.
	''' </summary>
	Friend Shared Function AN_getDgmNames(ByVal TriangVolumeSurfacesOnly As Boolean) As List(Of String)
		Dim newDgmNames As New List(Of String)
		Dim newTrAct As acTrans = Nothing

		Try
			Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
			Dim CivilDoc As clDoc = AN_getCivilDoc()
			newTrAct = AcadDoc.TransactionManager.StartTransaction()
			Dim DgmIDs As acDb.ObjectIdCollection = CivilDoc.GetSurfaceIds()
			If Not DgmIDs Is Nothing AndAlso DgmIDs.Count > 0 Then
				For Each entID As acDb.ObjectId In DgmIDs
					If entID.IsValid AndAlso Not entID.IsErased Then
						Dim checkObj As clL_Surf = CType(newTrAct.GetObject(entID, acDb.OpenMode.ForRead, True, True), clL_Surf)
						' This reduces to "no filter, or the surface is a volume surface".
						If Not TriangVolumeSurfacesOnly OrElse (TriangVolumeSurfacesOnly AndAlso checkObj.IsVolumeSurface) Then
							If Not newDgmNames.Contains(checkObj.Name) Then
								newDgmNames.Add(checkObj.Name)
							End If
						End If
					End If
				Next
			End If
		Catch ex As Exception
			newDgmNames = Nothing
			acDbFuncs.AN_SendMessage("Fehler bei Zugriff auf DGM's in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getDgmNames'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newDgmNames
	End Function

	''' <summary>
	''' For each closed polyline on PLineLayerName, adds the polyline as a temporary boundary to the
	''' named volume surface, reads cut, fill and net volume, and inserts BlockName at the
	''' polyline's bounding-box centre with those values in the matching attributes. Most of the
	''' work is done through COM interop. Apart from the polyline scan, there is no Try, so
	''' exceptions reach the caller. MsgLabel may be Nothing.
	''' </summary>
	Friend Shared Function AN_getVolume(ByVal DgmName As String, _
											   ByVal PLineLayerName As String, _
											   ByVal MsgLabel As ToolStripStatusLabel, _
											   ByVal BlockName As String, _
											   ByVal AttName_Abtrag As String, _
											   ByVal AttName_Auftrag As String, _
											   ByVal AttName_Netto As String, _
												 ByVal DezimalPlaces As Integer) As Boolean
		Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
		Dim CivilDoc As clDoc = AN_getCivilDoc()

		Dim runOK As Boolean = True

		'DGM überprüfen
		Dim checkDGM As clL_Surf = Nothing
		' The surface is read in this transaction, which stays open until its COM object is taken.
		Dim DgmTrAct As acTrans = AcadDoc.TransactionManager.StartTransaction()
		If runOK Then
			If Not MsgLabel Is Nothing Then MsgLabel.Text = "Abfrage DGM " & DgmName
			checkDGM = AN_getDgm(CivilDoc, DgmTrAct, DgmName)
			If Not checkDGM Is Nothing Then
				' Only a volume surface has the cut and fill statistics read later, so any other
				' surface stops the run.
				If checkDGM.IsVolumeSurface Then
					runOK = True
				Else : acDbFuncs.AN_SendMessage("Angegebenes DGM mit Name '" & DgmName & "' ist kein MengenDGM, Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getCivilDoc'", True) : runOK = False
				End If
			Else : acDbFuncs.AN_SendMessage("Kein DGM mit Name '" & DgmName & "' gefunden, Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getCivilDoc'", True) : runOK = False
			End If
		End If

		'polylinien überprüfen
		Dim AllePolylinien As acEd.SelectionSet = Nothing
		Dim PolylinienAcadObj As Collection = New Collection
		If runOK Then
			If Not MsgLabel Is Nothing Then MsgLabel.Text = "Abfrage Polylinien"
			Dim EditorObj As acEd.Editor = AcadDoc.Editor
			AllePolylinien = acDbFuncs.AN_getCurvesByLayer(EditorObj, PLineLayerName, True)
			If Not AllePolylinien Is Nothing Then
				Dim newTrAct As acTrans = Nothing
				Try
					newTrAct = AcadDoc.TransactionManager.StartTransaction()
					Dim allIDs As acDb.ObjectId() = AllePolylinien.GetObjectIds
					For cnt As Integer = 0 To allIDs.Length - 1
						Dim checkID As acDb.ObjectId = allIDs(cnt)
						Dim checkObj As acDb.Curve = CType(newTrAct.GetObject(checkID, acDb.OpenMode.ForRead), acDb.Curve)
						' Objects are accepted only when closed and of exactly the Polyline type,
						' because GetType.Equals does not match derived types. Other curves are
						' reported with their hexadecimal handle so they can be found in the
						' drawing.
						If checkObj.Closed Then
							If checkObj.GetType.Equals(GetType(acDb.Polyline)) Then
								' The COM object is stored so it can be passed to the COM
								' Boundaries.Add call after this transaction has been disposed.
								PolylinienAcadObj.Add(checkObj.AcadObject)
							Else : acDbFuncs.AN_SendMessage("Objekt ist keine Polylinie (LW...)" & " (Handle: &h" & Hex(checkObj.Handle.Value) & ")", True)
							End If
						Else : acDbFuncs.AN_SendMessage("Objekt kann nicht als Grenze verwendet werden" & " (Handle: &h" & Hex(checkObj.Handle.Value) & ")", True)
						End If
					Next
				Catch ex As Exception
					'do nothing
				Finally
					If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
				End Try
			Else : acDbFuncs.AN_SendMessage("Keine Polylinien auf Layer '" & PLineLayerName & "' gefunden, Funktion 'ElviNor.ElviNor_CivilFunctions.AN_getCivilDoc'", True) : runOK = False
			End If
			' runOK is overwritten by the count. The run continues as soon as one usable polyline
			' was found, even if others were rejected.
			runOK = PolylinienAcadObj.Count > 0
		End If

		Dim actSurf As clLand.AeccTinVolumeSurface = Nothing
		'sämtliche Grenzen entfernen
		If runOK Then
			If Not MsgLabel Is Nothing Then MsgLabel.Text = "Rücksetzen der Aussenkanten"
			' The COM surface object is taken before the transaction that read the surface is
			' disposed. All later surface access goes through COM.
			actSurf = CType(checkDGM.AcadObject, clLand.AeccTinVolumeSurface)
			If Not DgmTrAct Is Nothing Then DgmTrAct.Dispose() : DgmTrAct = Nothing
			' Every existing boundary is removed by index 0 until none remain, and they are not
			' added back afterwards. This way each volume reflects only one polyline.
			While actSurf.Boundaries.Count > 0
				actSurf.Boundaries.Remove(0, CType(3, clLand.AeccDeleteDefinitionFromType))
			End While
			' Update rebuilds the surface. DoEvents lets the status label repaint during the long
			' loop.
			actSurf.Update() : Application.DoEvents()
		End If

		'vom kleinsten Polygon weg iterieren
		If runOK Then
			Dim cntTotal As Integer = 0
			Dim doc As acInt.AcadDocument = CType(AcadDoc.AcadDocument, acInt.AcadDocument)

			' Polylines are processed in the order the selection set returned them.
			For Each ObjToCalc As acIntCom.AcadEntity In PolylinienAcadObj
				Dim newVol_Abtrag As Double
				Dim newVol_Auftrag As Double
				Dim newVol_Netto As Double
				Dim EPCoord As Object, SPCoord As Object
				cntTotal += 1
				If Not MsgLabel Is Nothing Then
					MsgLabel.Text = "Border " & cntTotal.ToString & " von " & PolylinienAcadObj.Count.ToString
				End If

				' The polyline is added under the name "TEMP". The Update that follows makes
				' Statistics report only the area inside this polyline.
				actSurf.Boundaries.Add(ObjToCalc, "TEMP", CType(4, clLand.AeccBoundaryType), True, 0.001)
				actSurf.Update() : Application.DoEvents()
				newVol_Abtrag = actSurf.Statistics.CutVolume
				newVol_Auftrag = actSurf.Statistics.FillVolume
				newVol_Netto = actSurf.Statistics.NetVolume
				' GetBoundingBox returns the minimum and maximum corners as arrays of doubles.
				' BB_Mid(2) stays 0, so a box from (0,0) to (20,10) places the block at (10,5,0).
				ObjToCalc.GetBoundingBox(SPCoord, EPCoord)
				Dim BB_Mid(2) As Double
				BB_Mid(0) = (CType(SPCoord, Double())(0) + CType(EPCoord, Double())(0)) / 2
				BB_Mid(1) = (CType(SPCoord, Double())(1) + CType(EPCoord, Double())(1)) / 2

				'TextObjekte erstellen
				Dim blrefObj As acIntCom.AcadBlockReference = doc.ModelSpace.InsertBlock(BB_Mid, BlockName, 1, 1, 1, 0)
				Dim attRefsArr As System.Array = CType(blrefObj.GetAttributes, System.Array)
				For cntAtt = attRefsArr.GetLowerBound(0) To attRefsArr.GetUpperBound(0)
					Dim newAttRef As acIntCom.AcadAttributeReference = CType(attRefsArr.GetValue(cntAtt), acIntCom.AcadAttributeReference)
					Dim newTag As String = newAttRef.TagString.ToUpper
					'Text editieren
					Select Case newTag
						Case UCase(AttName_Abtrag)
							' The cut volume is negated before formatting. A cut of 12.5 with one
							' decimal therefore shows as "-12.5", while a fill of 3 shows as
							' "+3.0".
							newAttRef.TextString = getVolumeStr(-1 * newVol_Abtrag, DezimalPlaces)
						Case UCase(AttName_Auftrag)
							newAttRef.TextString = getVolumeStr(newVol_Auftrag, DezimalPlaces)
						Case UCase(AttName_Netto)
							newAttRef.TextString = getVolumeStr(newVol_Netto, DezimalPlaces)
					End Select
				Next

				' Index 0 is the TEMP boundary, because all other boundaries were removed before
				' the loop. Removing it and updating returns the surface to its unbounded state
				' for the next polyline.
				actSurf.Boundaries.Remove(0, CType(2, clLand.AeccDeleteDefinitionFromType))
				actSurf.Update() : Application.DoEvents()
			Next
		End If

		' This covers runs that stopped before the COM surface object was taken, when the surface
		' transaction is still open.
		If Not DgmTrAct Is Nothing Then DgmTrAct.Dispose() : DgmTrAct = Nothing
		If Not MsgLabel Is Nothing Then MsgLabel.Text = "AN_getVolume fertig"

		Return runOK
	End Function
	''' <summary>
	''' The "+" is added only for values strictly above 0. Negative values carry Format's "-" and
	''' zero has no sign, so 0 with two decimals gives "0.00".
	''' </summary>
	Private Shared Function getVolumeStr(ByRef Volume As Double, ByVal DezimalPlaces As Integer) As String
		Dim newVolStr As String = Format(Volume, "0." & StrDup(DezimalPlaces, "0"))
		If Volume > 0 Then newVolStr = "+" & newVolStr
		Return newVolStr
	End Function

	''' <summary>
	''' Sends a TIN surface on to the typed overload. Any other object, including Nothing, is
	''' reported and gives Nothing.
	''' </summary>
	Friend Shared Function AN_createDgmOffset(ByRef BaseDgm As Object, ByVal OffsetDist As Double) As clL_Surf
		Dim newOffsetSurf As clL_Surf = Nothing

		If TypeOf BaseDgm Is clL_TinSurf Then
			Dim TinSurf As clL_TinSurf = CType(BaseDgm, clL_TinSurf)
			newOffsetSurf = AN_createDgmOffset(TinSurf, OffsetDist)
		Else : acDbFuncs.AN_SendMessage("kein Basis-DGM angegeben", True)
		End If

		Return newOffsetSurf
	End Function
	Friend Shared Function AN_createDgmOffset(ByRef BaseDgm As clL_TinSurf, ByVal OffsetDist As Double) As clL_Surf
		Dim newOffsetSurf As clL_Surf = Nothing
		Dim newTrAct As acTrans = Nothing

		Try
			Dim runOK As Boolean = True
			If runOK Then
				If BaseDgm Is Nothing Then acDbFuncs.AN_SendMessage("kein Basis-DGM angegeben", True) : runOK = False
			End If

			If runOK Then
				' Offsets with an absolute value below 0.001, such as 0.0005 or -0.0002, are
				' rejected before any transaction starts.
				If Math.Abs(OffsetDist) < 0.001 Then acDbFuncs.AN_SendMessage("Offset-Angabe muss > 0.001 oder < -0.001 sein", True) : runOK = False
			End If

			If runOK Then
				Dim AcadDoc As acApp.Document = acDbFuncs.AN_getActiveAcadDoc()
				newTrAct = AcadDoc.TransactionManager.StartTransaction()
				' The offset geometry is computed by ElviNor_CivilFunctionsInternal_DgmOffset in
				' this method's transaction. An empty or Nothing result counts as failure.
				Dim newOffsetLines As acDb.DBObjectCollection = ElviNor_CivilFunctionsInternal_DgmOffset.AN_getDgmFacesOffseted(newTrAct, BaseDgm, OffsetDist)
				If Not newOffsetLines Is Nothing AndAlso newOffsetLines.Count > 0 Then
					runOK = True
				Else : acDbFuncs.AN_SendMessage("Fehler bei Versatzflächen-Berechnung", True) : runOK = False
				End If
			End If

			' The transaction is committed only when offset lines were produced. Otherwise Dispose
			' in Finally discards whatever was done in it.
			If runOK Then newTrAct.Commit()
		Catch ex As Exception
			acDbFuncs.AN_SendMessage("Fehler bei Offset vom DGM in Funktion 'ElviNor.ElviNor_CivilFunctions.AN_createDgmOffset'" & vbCrLf & ex.Message, True)
		Finally
			If Not newTrAct Is Nothing Then newTrAct.Dispose() : newTrAct = Nothing
		End Try

		Return newOffsetSurf
	End Function
End Class
