Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows

''' <summary>
''' Les commandes qu'AutoCAD appelle, une fois le plug-in chargé par NETLOAD.
''' </summary>
Public Class Commandes

    '---------------------------------------------------------------------
    ' Ouvre la fenêtre des objets cachés, une seule à la fois.
    <CommandMethod("OBJCACHES")>
    Public Sub ObjetsCaches()
        If G_Fen_Generale_Ouverte Then
            Exit Sub
        End If
        Dim fenetre As New Fen_ListeDesObjetsCaches
        G_Dlg_Fen = fenetre
        fenetre.Button_ListeDesObjetsInvisibles_A_Click(Nothing, Nothing)
        Application.ShowModelessDialog(fenetre)
    End Sub

    '---------------------------------------------------------------------
    ' Montre la palette, créée à la première demande.
    <CommandMethod("GESTIONOBJETS")>
    Public Sub GestionObjets()
        If ObjPalette Is Nothing Then
            Dim palette As New PaletteSet("Gestion des objets")
            palette.Add("Gestion des objets", New Fen_GestionObjets)
            ObjPalette = palette
        End If
        ObjPalette.Visible = True
        G_Palette_OBJ_Ouverte = True
    End Sub

End Class
