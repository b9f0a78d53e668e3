' Stand-in for the CAD host's application layer (Autodesk.AutoCAD.Runtime, .Colors,
' .ApplicationServices, .EditorInput): the members that src/ calls. The editor writes to
' standard output, where the host's command line would show it.

Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.Runtime

    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface

    <Flags()> Public Enum CommandFlags
        Modal = 0
        Transparent = 1
        NoPaperSpace = 64
        Session = 2097152
        NoBlockEditor = 33554432
    End Enum

    <AttributeUsage(AttributeTargets.Method)> Public NotInheritable Class CommandMethodAttribute
        Inherits Attribute
        Private ReadOnly pGlobalName As String

        ''' <summary>
        ''' Flags is ignored in this stub, whereas AutoCAD's CommandMethodAttribute keeps it and
        ''' exposes it through its Flags property.
        ''' </summary>
        Public Sub New(ByVal GlobalName As String, ByVal Flags As CommandFlags)
            pGlobalName = GlobalName
        End Sub
        Public ReadOnly Property GlobalName As String
            Get
                Return pGlobalName
            End Get
        End Property
    End Class

    Public Class RXClass
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Colors

    Public Enum ColorMethod
        ByAci = 195
    End Enum

    Public Class Color
        Private ReadOnly pIndex As Short

        Private Sub New(ByVal Index As Short)
            pIndex = Index
        End Sub
        ''' <summary>
        ''' Method is dropped and only the index is kept in this stub, whereas AutoCAD's Color
        ''' records its ColorMethod and reports it through its ColorMethod property.
        ''' </summary>
        Public Shared Function FromColorIndex(ByVal Method As ColorMethod, ByVal Index As Short) As Color
            Return New Color(Index)
        End Function
        Public Overrides Function ToString() As String
            Return pIndex.ToString()
        End Function
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class Application
        Private Shared ReadOnly pDocumentManager As New DocumentCollection()

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return pDocumentManager
            End Get
        End Property
    End Class

    Public Class DocumentCollection
        Public Property MdiActiveDocument As Document
    End Class

    Public Enum DocumentLockMode
        NotLocked = 0
        Write = 4
    End Enum

    Public Class Document
        Private ReadOnly pDatabase As Database
        Private ReadOnly pEditor As EditorInput.Editor
        Private ReadOnly pAcadDocument As Interop.AcadDocument
        Friend pLockMode As DocumentLockMode = DocumentLockMode.NotLocked

        Friend Sub New(ByVal Db As Database)
            pDatabase = Db
            pEditor = New EditorInput.Editor(Db)
            pAcadDocument = New Interop.AcadDocument(Db)
        End Sub
        Public ReadOnly Property Database As Database
            Get
                Return pDatabase
            End Get
        End Property
        Public ReadOnly Property Editor As EditorInput.Editor
            Get
                Return pEditor
            End Get
        End Property
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return pDatabase.TransactionManager
            End Get
        End Property
        Public ReadOnly Property AcadDocument As Object
            Get
                Return pAcadDocument
            End Get
        End Property
        Public Function LockMode() As DocumentLockMode
            Return pLockMode
        End Function
        Public Function LockDocument() As DocumentLock
            Return New DocumentLock(Me)
        End Function
    End Class

    Public Class DocumentLock
        Implements IDisposable
        Private ReadOnly pDoc As Document
        Private ReadOnly pPrevious As DocumentLockMode

        Friend Sub New(ByVal Doc As Document)
            pDoc = Doc
            pPrevious = Doc.pLockMode
            Doc.pLockMode = DocumentLockMode.Write
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            pDoc.pLockMode = pPrevious
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.EditorInput

    Public Enum PromptStatus
        [Error] = -5001
        OK = 5100
    End Enum

    Public Class SelectionFilter
        Friend ReadOnly Values As TypedValue()

        Public Sub New(ByVal Values As TypedValue())
            Me.Values = Values
        End Sub
    End Class

    Public Class SelectionSet
        Private ReadOnly pIds As ObjectId()

        Friend Sub New(ByVal Ids As ObjectId())
            pIds = Ids
        End Sub
        Public Function GetObjectIds() As ObjectId()
            Return pIds
        End Function
    End Class

    Public Class PromptSelectionResult
        Private ReadOnly pValue As SelectionSet

        Friend Sub New(ByVal Value As SelectionSet)
            pValue = Value
        End Sub
        Public ReadOnly Property Status As PromptStatus
            Get
                Return If(pValue Is Nothing, PromptStatus.Error, PromptStatus.OK)
            End Get
        End Property
        Public ReadOnly Property Value As SelectionSet
            Get
                Return pValue
            End Get
        End Property
    End Class

    Public Class Editor
        Private ReadOnly pDatabase As Database

        Friend Sub New(ByVal Db As Database)
            pDatabase = Db
        End Sub
        Public Sub WriteMessage(ByVal Message As String)
            Console.Write(Message)
        End Sub

        ''' <summary>
        ''' Selects the model space entities that pass every filter value: DXF type names (code 0),
        ''' layer (8) and layout (410), each a comma-separated list of wildcard patterns, compared
        ''' case-insensitively. The stand-in holds model space only, so its layout is "Model".
        ''' </summary>
        Public Function SelectAll(ByVal Filter As SelectionFilter) As PromptSelectionResult
            Dim Found As New List(Of ObjectId)
            For Each Id As ObjectId In pDatabase.ModelSpace
                Dim Ent As Entity = CType(Id.Obj, Entity)
                Dim Passes As Boolean = True
                For Each Value As TypedValue In Filter.Values
                    Dim Text As String
                    Select Case Value.TypeCode
                        Case DxfCode.Start : Text = Ent.DxfName
                        Case DxfCode.LayerName : Text = Ent.Layer
                        Case DxfCode.LayoutName : Text = "Model"
                        ' Any group code other than 0, 8 and 410 throws in this stub, whereas
                        ' AutoCAD's selection filter also accepts other codes such as color (62).
                        Case Else : Throw New NotSupportedException("DXF code " & Value.TypeCode)
                    End Select
                    ' Matching uses Visual Basic's Like, so AutoCAD wildcards such as @ (any
                    ' letter), . (any non-alphanumeric character) and a leading ~ (negation) are
                    ' taken literally here, and a negated set is written [!...] rather than
                    ' AutoCAD's [~...].
                    Passes = Passes AndAlso Array.Exists(CStr(Value.Value).ToUpper.Split(","c), Function(P) Text.ToUpper Like P.Trim)
                Next
                If Passes Then Found.Add(Id)
            Next
            Return New PromptSelectionResult(If(Found.Count = 0, Nothing, New SelectionSet(Found.ToArray)))
        End Function
    End Class

End Namespace
