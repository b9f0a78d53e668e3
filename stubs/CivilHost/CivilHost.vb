' Stand-in for the CAD host program. It opens the drawing named on its command line (format:
' stubs/Autodesk/DrawingFile.vb), loads the plug-in ElviNor.dll from beside it and runs the
' Initialize of its IExtensionApplication classes, then runs the <CommandMethod> named on each line
' of standard input until the input ends. Editor messages go to standard output; after each
' command it lists the block references that the command added to model space.

Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

Public Module CivilHost
    Private ReadOnly Commands As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)

    <STAThread()>
    Public Function Main(ByVal Args As String()) As Integer
        If Args.Length <> 1 Then
            Console.Error.WriteLine("usage: CivilHost.exe DRAWINGFILE")
            Return 2
        End If
        ' The CAD host is no .NET program, so a plug-in there sees no entry assembly (My.Application
        ' describes the plug-in itself). A second application domain gives the same.
        Dim Domain As AppDomain = AppDomain.CreateDomain("CAD", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Domain.SetData("DrawingFile", Path.GetFullPath(Args(0)))
        Domain.DoCallBack(AddressOf Session)
        Return 0
    End Function

    Private Sub Session()
        StandIn.DrawingFile.Open(CStr(AppDomain.CurrentDomain.GetData("DrawingFile")))
        LoadPlugIn(Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElviNor.dll")))
        Do
            Console.Write(vbLf & "Befehl: ")
            Dim Name As String = Console.ReadLine()
            If Name Is Nothing Then Exit Do
            If Name.Trim = "" Then Continue Do
            Dim Added As List(Of String) = RunCommand(Name.Trim)
            If Added Is Nothing Then
                Console.Write(vbLf & "Unbekannter Befehl: " & Name.Trim)
            Else
                For Each Line As String In Added
                    Console.Write(vbLf & "  eingefügt: " & Line)
                Next
            End If
        Loop
        Console.WriteLine()
    End Sub

    ''' <summary>Runs Initialize on the plug-in's IExtensionApplication classes and learns its commands.</summary>
    Public Sub LoadPlugIn(ByVal PlugIn As Assembly)
        For Each T As Type In PlugIn.GetTypes()
            If GetType(IExtensionApplication).IsAssignableFrom(T) AndAlso Not T.IsAbstract Then
                CType(Activator.CreateInstance(T), IExtensionApplication).Initialize()
            End If
            For Each M As MethodInfo In T.GetMethods()
                Dim Attr As CommandMethodAttribute = M.GetCustomAttribute(Of CommandMethodAttribute)()
                If Attr IsNot Nothing Then Commands(Attr.GlobalName) = M
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the named command in the active document. Returns what it added to model space (see
    ''' Added), or Nothing for an unknown name.
    ''' </summary>
    Public Function RunCommand(ByVal Name As String) As List(Of String)
        Dim Command As MethodInfo = Nothing
        If Not Commands.TryGetValue(Name, Command) Then Return Nothing
        Return Added(Sub()
                         Try
                             Command.Invoke(If(Command.IsStatic, Nothing, Activator.CreateInstance(Command.DeclaringType)), Nothing)
                         Catch ex As TargetInvocationException
                             Console.Write(vbLf & "Befehl " & Name & " abgebrochen: " & ex.InnerException.Message)
                         End Try
                     End Sub)
    End Function

    ''' <summary>
    ''' Runs the action; returns the block references that it added to the active document's model
    ''' space, one a line: "NAME at (x, y, z): TAG=value ...".
    ''' </summary>
    Public Function Added(ByVal Action As Action) As List(Of String)
        Dim Doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim Before As List(Of ObjectId) = ModelSpaceIds(Doc)
        Action()

        Dim Lines As New List(Of String)
        Using Tr As Transaction = Doc.TransactionManager.StartTransaction()
            For Each Id As ObjectId In ModelSpaceIds(Doc).Except(Before)
                Dim BlRef As BlockReference = TryCast(Tr.GetObject(Id, OpenMode.ForRead), BlockReference)
                If BlRef Is Nothing Then Continue For
                Dim Line As String = BlRef.Name & " at (" & Num(BlRef.Position.X) & ", " & Num(BlRef.Position.Y) & ", " & Num(BlRef.Position.Z) & "):"
                For Each AttId As ObjectId In BlRef.AttributeCollection
                    Dim AttRef As AttributeReference = CType(Tr.GetObject(AttId, OpenMode.ForRead), AttributeReference)
                    Line &= " " & AttRef.Tag & "=" & AttRef.TextString
                Next
                Lines.Add(Line)
            Next
        End Using
        Return Lines
    End Function

    Private Function ModelSpaceIds(ByVal Doc As Document) As List(Of ObjectId)
        Using Tr As Transaction = Doc.TransactionManager.StartTransaction()
            Dim BlTab As BlockTable = CType(Tr.GetObject(Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)
            Return CType(Tr.GetObject(BlTab(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).ToList
        End Using
    End Function

    Private Function Num(ByVal Value As Double) As String
        Return Value.ToString("0.###", CultureInfo.InvariantCulture)
    End Function

End Module
