' Stand-in for AutoCAD (the host program): its drawing database, held in memory and read from an
' ASCII DXF file (LINE and CIRCLE entities, locked layers), with only the members the plug-in calls.
Imports System.IO
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead
        ForWrite
    End Enum

    Public Enum DxfCode
        Invisibility = 60
    End Enum

    Public Structure TypedValue
        Public ReadOnly TypeCode As Integer
        Public ReadOnly Value As Object

        Public Sub New(typeCode As Integer, value As Object)
            Me.TypeCode = typeCode
            Me.Value = value
        End Sub
    End Structure

    Public Structure Handle
        Public ReadOnly Value As Long

        Public Sub New(value As Long)
            Me.Value = value
        End Sub

        ''' <summary>Hexadecimal, upper case, without leading zeros.</summary>
        Public Overrides Function ToString() As String
            Return Value.ToString("X")
        End Function
    End Structure

    Public Structure ObjectId
        Private ReadOnly target As DBObject

        Friend Sub New(target As DBObject)
            Me.target = target
        End Sub

        Public ReadOnly Property ObjectClass As RXClass
            Get
                Return New RXClass(GetObject(OpenMode.ForRead).GetType().Name.ToUpperInvariant())
            End Get
        End Property

        ''' <summary>
        ''' The mode is ignored and no transaction is needed here, where AutoCAD opens the object in
        ''' the top transaction and throws when none is active.
        ''' </summary>
        Public Function GetObject(mode As OpenMode) As DBObject
            If target Is Nothing Then Throw New InvalidOperationException("Null ObjectId")
            Return target
        End Function
    End Structure

    Public Class DBObject
        Implements IDisposable

        Public Property Handle As Handle
        Public Property OwnerId As ObjectId
        ''' <summary>How many transactions that have not ended hold it open.</summary>
        Friend OpenCount As Integer

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return New ObjectId(Me)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here, where AutoCAD closes an object opened outside a transaction or frees
        ''' one that is not in a database.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public MustInherit Class Entity
        Inherits DBObject

        Public Property Layer As String = "0"
        Public Property Visible As Boolean = True
        ''' <summary>The stand-in's own: what Highlight and Unhighlight leave, for LIST and the tests.</summary>
        Public Property Highlighted As Boolean

        Public MustOverride ReadOnly Property GeometricExtents As Extents3d

        ''' <summary>Only an entity that a transaction holds open can be highlighted.</summary>
        Public Sub Highlight()
            If OpenCount = 0 Then Throw New InvalidOperationException("eNotOpenForRead")
            Highlighted = True
        End Sub

        Public Sub Unhighlight()
            If OpenCount = 0 Then Throw New InvalidOperationException("eNotOpenForRead")
            Highlighted = False
        End Sub

        ''' <summary>The value of a DXF group code, as a selection filter tests it.</summary>
        Friend Function DxfValue(code As Integer) As Object
            Select Case code
                Case 0 : Return ObjectId.ObjectClass.DxfName
                Case 8 : Return Layer
                Case 60 : Return If(Visible, 0, 1)
            End Select
            ' Any other group code throws here, so a selection filter can test only 0, 8 and 60,
            ' where AutoCAD accepts other group codes too.
            Throw New NotSupportedException("DXF group code " & code)
        End Function
    End Class

    Public Class Line
        Inherits Entity

        Public Property StartPoint As Point3d
        Public Property EndPoint As Point3d

        Public Sub New(pointer1 As Point3d, pointer2 As Point3d)
            StartPoint = pointer1
            EndPoint = pointer2
        End Sub

        Public ReadOnly Property Bounds As Extents3d?
            Get
                Return GeometricExtents
            End Get
        End Property

        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                Return Extents3d.Box({StartPoint, EndPoint})
            End Get
        End Property
    End Class

    Public Class Circle
        Inherits Entity

        Public Property Center As Point3d
        Public Property Radius As Double

        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                ' The box lies flat in its XY plane, as a circle here has no normal, where
                ' AutoCAD's extents follow the circle's own plane.
                Return Extents3d.Box({New Point3d(Center.X - Radius, Center.Y - Radius, Center.Z), New Point3d(Center.X + Radius, Center.Y + Radius, Center.Z)})
            End Get
        End Property
    End Class

    Public Class BlockTableRecord
        Inherits DBObject

        Public Property LayoutId As ObjectId
    End Class

    Public Class Layout
        Inherits DBObject

        Public Property LayoutName As String
    End Class

    Public Class ViewTableRecord
        Inherits DBObject

        Public Property CenterPoint As Point2d
        Public Property Width As Double
        Public Property Height As Double
        Public Property ViewDirection As New Vector3d(0, 0, 1)
        Public Property Target As Point3d
        Public Property ViewTwist As Double

        Friend Function Copy() As ViewTableRecord
            Return CType(MemberwiseClone(), ViewTableRecord)
        End Function
    End Class

    ''' <summary>Active from its start until it is committed or disposed; the objects it opened close then.</summary>
    Public Class Transaction
        Implements IDisposable

        Private ReadOnly manager As TransactionManager
        Private ReadOnly opened As New List(Of DBObject)
        Private ended As Boolean

        Friend Sub New(manager As TransactionManager)
            Me.manager = manager
            manager.Active += 1
        End Sub

        ''' <summary>A plug-in opens an object for write only while it holds its document locked, and
        ''' never an entity on a locked layer.</summary>
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Dim target = id.GetObject(mode)
            If mode = OpenMode.ForWrite AndAlso manager.Database.Locks = 0 Then Throw New InvalidOperationException("eLockViolation")
            If mode = OpenMode.ForWrite AndAlso TypeOf target Is Entity AndAlso manager.Database.LockedLayers.Contains(CType(target, Entity).Layer) Then
                Throw New InvalidOperationException("eOnLockedLayer")
            End If
            target.OpenCount += 1
            opened.Add(target)
            Return target
        End Function

        ''' <summary>Changes are made on the objects themselves, so there is nothing to write back.</summary>
        Public Sub Commit()
            Dispose()
        End Sub

        ''' <summary>
        ''' Ending without Commit leaves every change in place here, since changes go straight onto
        ''' the objects, where AutoCAD's Dispose aborts the transaction and undoes them.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If ended Then Return
            ended = True
            manager.Active -= 1
            For Each target In opened
                target.OpenCount -= 1
            Next
        End Sub
    End Class

    Public Class TransactionManager
        Friend ReadOnly Database As Database
        Friend Active As Integer

        Friend Sub New(database As Database)
            Me.Database = database
        End Sub

        ''' <summary>The transactions started and not yet ended; the tests read it.</summary>
        Public ReadOnly Property NumberOfActiveTransactions As Integer
            Get
                Return Active
            End Get
        End Property

        Public Function StartTransaction() As Transaction
            Return New Transaction(Me)
        End Function
    End Class

    Public Class Database
        ''' <summary>The entities in the order of the file.</summary>
        Friend ReadOnly Entities As New List(Of Entity)
        ''' <summary>One record a space, by its layout's name ("Model" for model space).</summary>
        Friend ReadOnly Spaces As New Dictionary(Of String, BlockTableRecord)
        Friend CurrentLayout As String = "Model"
        Friend ReadOnly LockedLayers As New HashSet(Of String)
        ''' <summary>The document locks not yet released; while one is held, the user cannot edit the drawing.</summary>
        Friend Locks As Integer

        Public ReadOnly Property TransactionManager As TransactionManager

        ''' <summary>Reads the LINE and CIRCLE entities of an ASCII DXF file and its locked layers (flag 4
        ''' of a LAYER); the rest is skipped.</summary>
        Friend Sub New(fileName As String)
            TransactionManager = New TransactionManager(Me)
            SpaceRecord("Model")
            Dim lines = File.ReadAllLines(fileName)
            Dim section = "", type = "", groups As New Dictionary(Of Integer, String)
            For i = 0 To lines.Length - 2 Step 2
                Dim code = CInt(lines(i).Trim()), value = lines(i + 1).Trim()
                If code = 0 Then
                    If section = "ENTITIES" Then AddEntity(type, groups)
                    If type = "LAYER" AndAlso (Val(If(groups.ContainsKey(70), groups(70), "0")) And 4) = 4 Then LockedLayers.Add(groups(2))
                    If value = "ENDSEC" Then section = ""
                    type = value
                    groups.Clear()
                ElseIf code = 2 And type = "SECTION" Then
                    section = value
                Else
                    groups(code) = value
                End If
            Next
            ' Entities without a handle get the next free ones.
            Dim nextHandle = Entities.Select(Function(e) e.Handle.Value).DefaultIfEmpty().Max()
            For Each e In Entities.Where(Function(x) x.Handle.Value = 0)
                nextHandle += 1
                e.Handle = New Handle(nextHandle)
            Next
        End Sub

        Private Sub AddEntity(type As String, groups As Dictionary(Of Integer, String))
            Dim number = Function(code As Integer) If(groups.ContainsKey(code), Val(groups(code)), 0)
            Dim point = Function(code As Integer) New Point3d(number(code), number(code + 10), number(code + 20))
            Dim entity As Entity
            Select Case type
                Case "LINE" : entity = New Line(point(10), point(11))
                Case "CIRCLE" : entity = New Circle With {.Center = point(10), .Radius = number(40)}
                Case Else : Return
            End Select
            If groups.ContainsKey(5) Then entity.Handle = New Handle(Convert.ToInt64(groups(5), 16))
            If groups.ContainsKey(8) Then entity.Layer = groups(8)
            entity.Visible = number(60) <> 1
            Dim layoutName = If(number(67) <> 1, "Model", If(groups.ContainsKey(410), groups(410), "Layout1"))
            entity.OwnerId = SpaceRecord(layoutName).ObjectId
            Entities.Add(entity)
        End Sub

        Private Function SpaceRecord(layoutName As String) As BlockTableRecord
            If Not Spaces.ContainsKey(layoutName) Then
                Spaces(layoutName) = New BlockTableRecord With {.LayoutId = New Layout With {.LayoutName = layoutName}.ObjectId}
            End If
            Return Spaces(layoutName)
        End Function

        Friend Function SpaceName(entity As Entity) As String
            Dim record = CType(entity.OwnerId.GetObject(OpenMode.ForRead), BlockTableRecord)
            Return CType(record.LayoutId.GetObject(OpenMode.ForRead), Layout).LayoutName
        End Function

        ''' <summary>
        ''' createIfNotFound and identifier are ignored and only entities are searched; an unknown
        ''' handle throws ArgumentException here, where AutoCAD throws its own runtime exception.
        ''' </summary>
        Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, identifier As Integer) As ObjectId
            Dim found = Entities.FirstOrDefault(Function(e) e.Handle.Value = objHandle.Value)
            If found Is Nothing Then Throw New ArgumentException("Unknown handle " & objHandle.ToString())
            Return found.ObjectId
        End Function

        ''' <summary>
        ''' Read-only here and true only while Model is the current layout, where AutoCAD lets
        ''' TileMode be set.
        ''' </summary>
        Public ReadOnly Property TileMode As Boolean
            Get
                Return CurrentLayout = "Model"
            End Get
        End Property

        Private Function Extents(paperSpace As Boolean) As Extents3d
            Dim corners As New List(Of Point3d)
            For Each e In Entities.Where(Function(x) (SpaceName(x) <> "Model") = paperSpace)
                corners.Add(e.GeometricExtents.MinPoint)
                corners.Add(e.GeometricExtents.MaxPoint)
            Next
            Return Extents3d.Box(corners)
        End Function

        ''' <summary>
        ''' Recomputed on every read from the model space entities here, where AutoCAD returns the
        ''' values it stored when the extents were last updated.
        ''' </summary>
        Public ReadOnly Property Extmin As Point3d
            Get
                Return Extents(False).MinPoint
            End Get
        End Property

        Public ReadOnly Property Extmax As Point3d
            Get
                Return Extents(False).MaxPoint
            End Get
        End Property

        Public ReadOnly Property Pextmin As Point3d
            Get
                Return Extents(True).MinPoint
            End Get
        End Property

        Public ReadOnly Property Pextmax As Point3d
            Get
                Return Extents(True).MaxPoint
            End Get
        End Property
    End Class

End Namespace
