Imports TortaVex

''' <summary>La palette « Gestion des objets », montrée par GESTIONOBJETS dans l'hôte.</summary>
Public Class PaletteTests

    ''' <summary>
    ''' The control hosted inside ObjPalette. The constructor clicks the list button, so the grid is
    ''' already filled when each test starts.
    ''' </summary>
    Private ReadOnly palette As Fen_GestionObjets

    Public Sub New()
        Demarrer()
        Host.Execute("GESTIONOBJETS")
        ' Single fails if running GESTIONOBJETS ever added a second control to the palette.
        palette = ObjPalette.Controls.OfType(Of Fen_GestionObjets).Single()
        palette.Button_ListeDesObjetsInvisibles.PerformClick()
    End Sub

    Private ReadOnly Property Grille As DataGridView
        Get
            Return palette.DataGridView_Liste
        End Get
    End Property

    <Fact>
    Public Sub GestionObjetsMontreLaPaletteEtFermerLaCache()
        Assert.True(ObjPalette.Visible)
        Assert.True(G_Palette_OBJ_Ouverte)
        Assert.Equal("Gestion des objets", ObjPalette.Text)
        ' PaletteSet.Add sizes the window to the control, so every button must fit in the client
        ' area. The button text is passed as the failure message.
        Assert.All(palette.Controls.OfType(Of Button), Sub(b) Assert.True(palette.ClientRectangle.Contains(b.Bounds), b.Text))
        ' Cancel only hides the palette. Running the command again shows the same control
        ' instance, not a new one.
        palette.Button_Annuler.PerformClick()
        Assert.False(ObjPalette.Visible)
        Assert.False(G_Palette_OBJ_Ouverte)
        Host.Execute("GESTIONOBJETS")
        Assert.True(ObjPalette.Visible)
        Assert.Same(palette, ObjPalette.Controls.OfType(Of Fen_GestionObjets).Single())
    End Sub

    <Fact>
    Public Sub ListeDonneLesObjetsCachesAvecTypeCalqueEtHandle()
        ' Unlike the window, the palette shows no space column.
        Assert.Equal({"LINE Cotes 1B", "CIRCLE Reseau 1C", "CIRCLE Cartouche 2B"}, Lignes(Grille, "Col_Objet", "Col_Calque", "Col_ID"))
        Assert.Equal("3", palette.Label_NbreTotal.Text)
    End Sub

    <Fact>
    Public Sub LeCompteurDeSelectionSuitLesBoutonsEtLesCases()
        ' Label_NbreSelection counts the checked Col_Selection boxes: 3 after all, 0 after none.
        ' Each click on a box toggles it and updates the count.
        palette.Button_SelectionTOUT.PerformClick()
        Assert.Equal("3", palette.Label_NbreSelection.Text)
        palette.Button_SelectionAucun.PerformClick()
        Assert.Equal("0", palette.Label_NbreSelection.Text)
        Cliquer(Grille, 1, "Col_Selection")
        Assert.Equal("1", palette.Label_NbreSelection.Text)
        Assert.True(Grille.Rows(1).Cells("Col_Selection").Value)
        Cliquer(Grille, 1, "Col_Selection")
        Assert.Equal("0", palette.Label_NbreSelection.Text)
    End Sub

    <Fact>
    Public Sub VoirCentreLaVueSurLObjetEtCacherLeRecache()
        Cliquer(Grille, 1, "Col_Voir")
        Assert.True(Entite("1C").Visible)
        Assert.True(Entite("1C").Highlighted)
        Assert.Equal(Color.Red, Grille.Rows(1).DefaultCellStyle.ForeColor)
        ' Cercle de rayon 5 en (50, 25), facteur 50 : la vue est haute de 10 x (1 + 0,5).
        Assert.Equal({50.0, 25.0, 15.0}, {Vue.CenterPoint.X, Vue.CenterPoint.Y, Vue.Height})
        ' The row returns to the hidden state: entity hidden, flag cleared, row black.
        Cliquer(Grille, 1, "Col_PasVoir")
        Assert.False(Entite("1C").Visible)
        Assert.False(Grille.Rows(1).Cells("Col_FlagVoir").Value)
        Assert.Equal(Color.Black, Grille.Rows(1).DefaultCellStyle.ForeColor)
    End Sub

    <Fact>
    Public Sub UneLigneSansHandleEstRefusee()
        ' The added row has no handle, so Voir on row 3 is refused with a message.
        Grille.Rows.Add()
        Assert.Equal("Vous n'avez pas sélectionné un élément.", Repondre("OK", Sub() Cliquer(Grille, 3, "Col_Voir")))
    End Sub

    <Fact>
    Public Sub LeFacteurDeZoomVaDeCinqEnCinqEtSAfficheDansLInfobulle()
        ' From 98, Plus stops at 100, and from 4, Minus stops at 1. Showing the tooltip puts the
        ' current factor in its title.
        palette.Button_ZoomPlus.PerformClick()
        Assert.Equal(55, palette.TrackBar_FacteurDuZoom.Value)
        palette.TrackBar_FacteurDuZoom.Value = 98
        palette.Button_ZoomPlus.PerformClick()
        Assert.Equal(100, palette.TrackBar_FacteurDuZoom.Value)
        palette.TrackBar_FacteurDuZoom.Value = 4
        palette.Button_ZoomMoins.PerformClick()
        Assert.Equal(1, palette.TrackBar_FacteurDuZoom.Value)
        palette.ToolTip_InfoZoom.Show("Zoom moins", palette.Button_ZoomMoins)
        Assert.Equal("1", palette.ToolTip_InfoZoom.ToolTipTitle)
    End Sub

    <Fact>
    Public Sub RendreVisibleNeMontreQueLesObjetsSelectionnes()
        Cliquer(Grille, 2, "Col_Selection")
        ' OK makes visible only the checked rows; here that is 2B alone.
        palette.Button_OK.PerformClick()
        Assert.True(Entite("2B").Visible)
        Assert.False(Entite("1B").Visible)
        Assert.False(Entite("1C").Visible)
    End Sub

    <Fact>
    Public Sub UnObjetSurUnCalqueVerrouilleNeLaissePasDeTransactionOuverte()
        Host.Execute("OPEN verrou.dxf")
        ' The list is reloaded for the new drawing. Voir and OK on 3A, on its locked layer, must
        ' both leave no transaction open and 3A hidden.
        palette.Button_ListeDesObjetsInvisibles.PerformClick()
        Cliquer(Grille, 0, "Col_Voir")
        Cliquer(Grille, 0, "Col_Selection")
        palette.Button_OK.PerformClick()
        Assert.Equal(0, TransactionsOuvertes())
        Assert.False(Entite("3A").Visible)
    End Sub

End Class
