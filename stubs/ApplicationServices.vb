' Stand-in for AutoCAD (the host program): its application, documents and system variables, with
' only the members the plug-in calls.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    Public Class Application
        Public Shared ReadOnly Property DocumentManager As New DocumentCollection()

        Public Shared Event SystemVariableChanged(sender As Object, e As SystemVariableChangedEventArgs)

        ''' <summary>CTAB and CLAYOUT: the current layout; CVPORT: 2 in model space, 1 on a layout.</summary>
        Public Shared Function GetSystemVariable(name As String) As Object
            Dim db = DocumentManager.MdiActiveDocument.Database
            Select Case name.ToUpperInvariant()
                Case "CTAB", "CLAYOUT" : Return db.CurrentLayout
                ' CVPORT is 1 on any layout here, even while a viewport on it is active, where
                ' AutoCAD gives that viewport's number; any name other than these three throws.
                Case "CVPORT" : Return If(db.TileMode, 2, 1)
            End Select
            Throw New ArgumentException("Unknown system variable " & name)
        End Function

        ''' <summary>Makes a layout current, as a click on its tab would.</summary>
        Friend Shared Sub SetCurrentLayout(layoutName As String)
            Dim db = DocumentManager.MdiActiveDocument.Database
            If Not db.Spaces.ContainsKey(layoutName) Then Throw New ArgumentException("Unknown layout " & layoutName)
            db.CurrentLayout = layoutName
            ' SystemVariableChanged is raised only from here, with no sender, where AutoCAD raises
            ' it for each system variable that changes.
            RaiseEvent SystemVariableChanged(Nothing, New SystemVariableChangedEventArgs("CTAB"))
            RaiseEvent SystemVariableChanged(Nothing, New SystemVariableChangedEventArgs("CLAYOUT"))
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public Class Application
        Inherits Core.Application

        ''' <summary>
        ''' Returns nothing here, where AutoCAD's ShowModalDialog returns the form's DialogResult.
        ''' </summary>
        Public Shared Sub ShowModalDialog(formToShow As Form)
            formToShow.ShowDialog()
        End Sub

        Public Shared Sub ShowModelessDialog(formToShow As Form)
            formToShow.Show()
        End Sub
    End Class

    Public Class DocumentCollection
        Public ReadOnly Property MdiActiveDocument As Document

        Public Event DocumentActivated(sender As Object, e As DocumentCollectionEventArgs)
        Public Event DocumentToBeDeactivated(sender As Object, e As DocumentCollectionEventArgs)

        ''' <summary>Opens a drawing and makes it the active document.</summary>
        Friend Sub Open(fileName As String)
            Dim opened As New Document(New Database(fileName))
            If MdiActiveDocument IsNot Nothing Then RaiseEvent DocumentToBeDeactivated(Me, New DocumentCollectionEventArgs(MdiActiveDocument))
            _MdiActiveDocument = opened
            RaiseEvent DocumentActivated(Me, New DocumentCollectionEventArgs(opened))
        End Sub
    End Class

    Public Class Document
        Public ReadOnly Property Database As Database
        Public ReadOnly Property Editor As Editor

        Friend Sub New(db As Database)
            Database = db
            Editor = New Editor(db)
        End Sub

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return Database.TransactionManager
            End Get
        End Property

        Public Function LockDocument() As DocumentLock
            Return New DocumentLock(Database)
        End Function
    End Class

    ''' <summary>Holds its document locked until it is disposed.</summary>
    Public Class DocumentLock
        Implements IDisposable

        Private database As Database

        Friend Sub New(database As Database)
            Me.database = database
            database.Locks += 1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If database IsNot Nothing Then database.Locks -= 1
            database = Nothing
        End Sub
    End Class

    Public Class DocumentCollectionEventArgs
        Inherits EventArgs

        Public ReadOnly Property Document As Document

        Friend Sub New(document As Document)
            Me.Document = document
        End Sub
    End Class

    Public Class SystemVariableChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
