' Stand-in for AutoCAD (the host program): its editor, which selects and keeps the current view of
' a drawing, with only the members the plug-in calls. Nothing is drawn.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    Public Class SelectionFilter
        Friend ReadOnly Values As TypedValue()

        Public Sub New(value As TypedValue())
            Values = value
        End Sub
    End Class

    Public Class SelectionSet
        Private ReadOnly ids As ObjectId()

        Friend Sub New(ids As ObjectId())
            Me.ids = ids
        End Sub

        Public Function GetObjectIds() As ObjectId()
            Return ids
        End Function
    End Class

    Public Class PromptSelectionResult
        ''' <summary>Nothing when nothing was selected.</summary>
        Public ReadOnly Property Value As SelectionSet

        Friend Sub New(value As SelectionSet)
            Me.Value = value
        End Sub
    End Class

    Public Class Editor
        Private ReadOnly db As Database
        Private view As New ViewTableRecord()

        Public Property CurrentUserCoordinateSystem As Matrix3d = Matrix3d.Identity

        ''' <summary>The drawing area's width over its height, which every view keeps.</summary>
        Private Const ScreenRatio As Double = 2

        ''' <summary>The first view shows the model space extents.</summary>
        Friend Sub New(db As Database)
            Me.db = db
            Dim min = db.Extmin, max = db.Extmax
            view.CenterPoint = New Point2d((min.X + max.X) / 2, (min.Y + max.Y) / 2)
            view.Height = Math.Max(Math.Max(max.Y - min.Y, (max.X - min.X) / ScreenRatio), 1)
            view.Width = view.Height * ScreenRatio
        End Sub

        ''' <summary>The entities of every space whose DXF values match each of the filter's.</summary>
        Public Function SelectAll(filter As SelectionFilter) As PromptSelectionResult
            Dim ids = db.Entities.Where(Function(e) filter.Values.All(Function(v) e.DxfValue(v.TypeCode) = v.Value)).Select(Function(e) e.ObjectId).ToArray()
            Return New PromptSelectionResult(If(ids.Length = 0, Nothing, New SelectionSet(ids)))
        End Function

        Public Function GetCurrentView() As ViewTableRecord
            Return view.Copy()
        End Function

        ''' <summary>The view's height is shown; its width follows the drawing area's ratio.</summary>
        Public Sub SetCurrentView(value As ViewTableRecord)
            view = value.Copy()
            view.Width = view.Height * ScreenRatio
        End Sub

        Public Sub Regen()
        End Sub

        Public Sub UpdateScreen()
        End Sub

        Public Sub WriteMessage(message As String)
            Console.WriteLine(message)
        End Sub
    End Class

End Namespace
