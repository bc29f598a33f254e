Imports Autodesk.AutoCAD.ApplicationServices


''' <summary>
''' Module members are shared by every caller; Booleans start False and Strings start Nothing until
''' assigned.
''' </summary>
Module ModuleGeneral

    Public G_Palette_OBJ_Ouverte As Boolean

    Public ObjPalette As System.Windows.Forms.Control

    Public G_Fen_Generale_Ouverte As Boolean

    'toutes variables que l'on peut utiliser à l'exterieur de cette class
    Public G_Dlg_Fen

    'ON ENREGISTRE LE PROVENANCE DE LA DEMANDE DE ZOOM
    Public G_VientDe As String

    'ON ENREGISTRE LE DO_CTAB
    Public G_CTAB As String

    Public G_ListeVOIR As String


    Public G_Flag_BoutonZoom As Boolean

End Module
