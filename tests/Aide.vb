Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices

' Les fenêtres partagent l'état du module et de l'hôte : un essai à la fois.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Aides des essais : l'hôte de remplacement, les clics et les réponses aux boîtes modales.</summary>
Public Module Aide

    ''' <summary>Ouvre le dessin d'exemple (une fenêtre restée ouverte se ferme en recachant) et charge le plug-in.</summary>
    Public Sub Demarrer()
        Repondre("No", Sub() Host.Execute("OPEN exemple.dxf"))
        Host.Execute("NETLOAD " & GetType(TortaVex.Commandes).Assembly.Location)
    End Sub

    ''' <summary>Lance l'action ; la première boîte modale qui s'ouvre reçoit un clic sur le bouton nommé.
    ''' Rend son message (son titre si ce n'est pas un MsgBox), Nothing si aucune ne s'est ouverte.</summary>
    Public Function Repondre(bouton As String, action As Action) As String
        Dim message As String = Nothing
        Dim minuterie As New Timer With {.Interval = 20}
        AddHandler minuterie.Tick,
            Sub()
                Dim boite = System.Windows.Forms.Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                If boite Is Nothing Then Exit Sub
                minuterie.Stop()
                Dim texte = boite.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                message = If(texte Is Nothing, boite.Text, CStr(texte.GetValue(boite)))
                boite.Controls.OfType(Of Button).First(Function(b) b.Text = bouton).PerformClick()
            End Sub
        minuterie.Start()
        action()
        minuterie.Dispose()
        Return message
    End Function

    ''' <summary>Un clic de la souris au milieu d'une cellule de la grille.</summary>
    Public Sub Cliquer(grille As DataGridView, ligne As Integer, colonne As String)
        Dim cadre = grille.GetCellDisplayRectangle(grille.Columns(colonne).Index, ligne, False)
        Dim souris As New MouseEventArgs(MouseButtons.Left, 1, cadre.X + cadre.Width \ 2, cadre.Y + cadre.Height \ 2, 0)
        For Each etape In {"OnMouseDown", "OnMouseUp", "OnClick", "OnMouseClick"}
            GetType(DataGridView).GetMethod(etape, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {souris})
        Next
    End Sub

    Public Function Entite(handle As String) As Entity
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Return db.GetObjectId(False, New Handle(Convert.ToInt64(handle, 16)), 0).GetObject(OpenMode.ForRead)
    End Function

    Public Function TransactionsOuvertes() As Integer
        Return Core.Application.DocumentManager.MdiActiveDocument.TransactionManager.NumberOfActiveTransactions
    End Function

    Public Function Vue() As ViewTableRecord
        Return Core.Application.DocumentManager.MdiActiveDocument.Editor.GetCurrentView()
    End Function

    ''' <summary>Les valeurs des colonnes nommées, ligne par ligne, séparées par des espaces.</summary>
    Public Function Lignes(grille As DataGridView, ParamArray colonnes As String()) As String()
        Return grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", colonnes.Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

End Module
