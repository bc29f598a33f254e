' Stand-in for AutoCAD (the host program): it opens a drawing, then runs the commands typed on
' standard input, one a line, on the Windows Forms thread, while the plug-in's windows stay usable.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

Public Module Host
    ''' <summary>The commands that NETLOAD registered, by name.</summary>
    Private ReadOnly commands As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)

    <STAThread>
    Public Sub Main(args As String())
        Dim ui As New Control()
        ui.CreateControl()
        Execute("OPEN " & args(0))
        Dim reader As New Thread(
            Sub()
                Dim line = Console.ReadLine()
                Do While line IsNot Nothing AndAlso Not line.Trim().Equals("QUIT", StringComparison.OrdinalIgnoreCase)
                    Try
                        ui.Invoke(Sub() Execute(line))
                    Catch ex As System.Exception
                        Console.WriteLine("Error: " & ex.GetBaseException().Message)
                    End Try
                    line = Console.ReadLine()
                Loop
                ui.Invoke(Sub() System.Windows.Forms.Application.ExitThread())
            End Sub) With {.IsBackground = True}
        reader.Start()
        System.Windows.Forms.Application.Run()
    End Sub

    ''' <summary>NETLOAD dll, CTAB layout, OPEN file.dxf, HIDE handle, LIST, or a registered command.</summary>
    Public Sub Execute(commandLine As String)
        Dim words = commandLine.Trim().Split(New Char() {" "c}, 2)
        Dim argument = If(words.Length > 1, words(1).Trim(), "")
        Select Case words(0).ToUpperInvariant()
            Case ""
            Case "NETLOAD"
                For Each method In Assembly.LoadFrom(argument).GetTypes().SelectMany(Function(t) t.GetMethods())
                    For Each command As CommandMethodAttribute In method.GetCustomAttributes(GetType(CommandMethodAttribute), False)
                        commands(command.GlobalName) = method
                    Next
                Next
            Case "CTAB"
                Core.Application.SetCurrentLayout(argument)
            Case "OPEN"
                Application.DocumentManager.Open(argument)
            ' HIDE here makes the entity with the given hexadecimal handle invisible, unlike
            ' AutoCAD's HIDE, which redraws the view with hidden lines removed.
            Case "HIDE"
                Dim db = Application.DocumentManager.MdiActiveDocument.Database
                If db.Locks > 0 Then Throw New InvalidOperationException("The drawing is locked")
                CType(db.GetObjectId(False, New Handle(Convert.ToInt64(argument, 16)), 0).GetObject(OpenMode.ForWrite), Entity).Visible = False
            Case "LIST"
                List()
            Case Else
                If Not commands.ContainsKey(words(0)) Then Throw New ArgumentException("Unknown command " & words(0))
                Dim method = commands(words(0))
                ' A new instance is made for every call to an instance command, where AutoCAD
                ' keeps one instance per document.
                method.Invoke(If(method.IsStatic, Nothing, Activator.CreateInstance(method.DeclaringType)), Nothing)
        End Select
    End Sub

    Private Sub List()
        Dim document = Application.DocumentManager.MdiActiveDocument
        For Each e In document.Database.Entities
            Console.WriteLine("{0} {1} {2} {3} {4}{5}", e.Handle, e.ObjectId.ObjectClass.DxfName, e.Layer, document.Database.SpaceName(e),
                              If(e.Visible, "visible", "hidden"), If(e.Highlighted, " highlighted", ""))
        Next
        Dim view = document.Editor.GetCurrentView()
        Console.WriteLine(String.Format(CultureInfo.InvariantCulture, "view center {0:0.###},{1:0.###} width {2:0.###} height {3:0.###}",
                                        view.CenterPoint.X, view.CenterPoint.Y, view.Width, view.Height))
    End Sub
End Module
