' Stand-in for AutoCAD (the host program): its command attribute, class descriptions and palettes,
' with only the members the plug-in calls.
Namespace Autodesk.AutoCAD.Runtime

    ''' <summary>Marks a method that the host runs when its name is typed.</summary>
    <AttributeUsage(AttributeTargets.Method)>
    Public NotInheritable Class CommandMethodAttribute
        Inherits Attribute

        Public ReadOnly Property GlobalName As String

        Public Sub New(globalName As String)
            Me.GlobalName = globalName
        End Sub
    End Class

    Public Class RXClass
        Public ReadOnly Property DxfName As String

        Friend Sub New(dxfName As String)
            Me.DxfName = dxfName
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Windows

    ''' <summary>Here a plain window that holds the palette's controls.</summary>
    Public Class PaletteSet
        Inherits Form

        Public Sub New(name As String)
            Text = name
        End Sub

        Public Sub Add(name As String, control As Control)
            ClientSize = control.Size
            Controls.Add(control)
        End Sub

        ''' <summary>Closing a palette only hides it, so that it can be shown again.</summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
