Imports TortaVex

''' <summary>La fenêtre « Liste des objets cachés », ouverte par OBJCACHES dans l'hôte.</summary>
Public Class FenetreTests

    ''' <summary>
    ''' The window under test, taken from G_Dlg_Fen after OBJCACHES. The constructor runs before
    ''' every test, so each test gets a new window on a freshly reopened drawing.
    ''' </summary>
    Private ReadOnly fenetre As Fen_ListeDesObjetsCaches

    ''' <summary>
    ''' Demarrer reopens the sample drawing, answering No to any close question left by the previous
    ''' test, then loads the plug-in. Each test therefore starts with 1B, 1C and 2B hidden and
    ''' nothing shown.
    ''' </summary>
    Public Sub New()
        Demarrer()
        Host.Execute("OBJCACHES")
        fenetre = G_Dlg_Fen
    End Sub

    Private ReadOnly Property Grille As DataGridView
        Get
            Return fenetre.DataGridView_Liste_A
        End Get
    End Property

    <Fact>
    Public Sub ObjcachesOuvreLaFenetreAvecLesSeulsObjetsCachesEtUneSeuleFois()
        Assert.True(fenetre.Visible)
        ' Each expected row joins type, layer, space and handle. 1D is absent because it stays
        ' visible until a test hides it.
        Assert.Equal({"LINE Cotes Objet 1B", "CIRCLE Reseau Objet 1C", "CIRCLE Cartouche Presentation1 2B"}, Lignes(Grille, "Col_Objet", "Col_Calque", "Col_Espace", "Col_ID"))
        Assert.Equal("3", fenetre.Label_NbreTotal_A.Text)
        ' A second OBJCACHES must reuse the open window: G_Dlg_Fen keeps the same reference and
        ' OpenForms holds only one instance.
        Host.Execute("OBJCACHES")
        Assert.Same(fenetre, G_Dlg_Fen)
        Assert.Single(System.Windows.Forms.Application.OpenForms.OfType(Of Fen_ListeDesObjetsCaches))
    End Sub

    <Fact>
    Public Sub UnChangementDePresentationReconstruitLaListe()
        ' Hiding 1D and then switching layout makes the window rebuild its list from the drawing.
        ' So 1D lands between 1C and 2B, instead of being appended as Refresh does below.
        Host.Execute("HIDE 1D")
        Host.Execute("CTAB Presentation1")
        Assert.Equal({"1B", "1C", "1D", "2B"}, Lignes(Grille, "Col_ID"))
        Assert.Equal("4", fenetre.Label_NbreTotal_A.Text)
    End Sub

    <Fact>
    Public Sub VoirMontreZoomeEtSurligneCacherRecache()
        ' Row 1 is 1C. Voir makes it visible and highlighted, sets the hidden Col_FlagVoir cell
        ' and paints the row red, which the other tests use as the sign that an object is shown.
        Cliquer(Grille, 1, "Col_Voir")
        Assert.True(Entite("1C").Visible)
        Assert.True(Entite("1C").Highlighted)
        Assert.True(Grille.Rows(1).Cells("Col_FlagVoir").Value)
        Assert.Equal(Color.Red, Grille.Rows(1).DefaultCellStyle.ForeColor)
        ' Facteur 50 : la vue fait deux fois le cercle (10 x 10), au rapport de la vue (2).
        Assert.Equal({50.0, 25.0, 40.0, 20.0}, {Vue.CenterPoint.X, Vue.CenterPoint.Y, Vue.Width, Vue.Height})

        ' Col_PasVoir undoes Voir on the same row: the entity is hidden again, the flag cleared
        ' and the row returned to black.
        Cliquer(Grille, 1, "Col_PasVoir")
        Assert.False(Entite("1C").Visible)
        Assert.False(Grille.Rows(1).Cells("Col_FlagVoir").Value)
        Assert.Equal(Color.Black, Grille.Rows(1).DefaultCellStyle.ForeColor)
    End Sub

    <Fact>
    Public Sub VoirEstRefuseHorsDeLEspaceCourant()
        ' Row 2 is 2B, which lives on Presentation1 while model space is current. Voir is refused
        ' with a message naming the space to switch to, and the entity stays hidden.
        Dim message = Repondre("OK", Sub() Cliquer(Grille, 2, "Col_Voir"))
        Assert.StartsWith("Vous devez vous placer sur l'espace ""Presentation1""", message)
        Assert.False(Entite("2B").Visible)
        ' Sur la présentation, c'est l'espace objet qui est refusé.
        Host.Execute("CTAB Presentation1")
        Assert.Contains("""Objet""", Repondre("OK", Sub() Cliquer(Grille, 0, "Col_Voir")))
        ' Once Presentation1 is current, the row that was refused is accepted.
        Cliquer(Grille, 2, "Col_Voir")
        Assert.True(Entite("2B").Visible)
    End Sub

    <Fact>
    Public Sub ToutVoirEtToutCacherAgissentSurChaqueLigne()
        ' Both buttons act on every row, with no selection involved. All three entities change
        ' visibility and every row takes the matching colour and flag.
        fenetre.Button_VoirSelection_A.PerformClick()
        Assert.All({"1B", "1C", "2B"}, Sub(h) Assert.True(Entite(h).Visible))
        Assert.All(Grille.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal(Color.Red, r.DefaultCellStyle.ForeColor))
        fenetre.Button_CACHERSELECTION_A.PerformClick()
        Assert.All({"1B", "1C", "2B"}, Sub(h) Assert.False(Entite(h).Visible))
        Assert.All(Grille.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.False(r.Cells("Col_FlagVoir").Value))
    End Sub

    <Fact>
    Public Sub LeFacteurDeZoomVaDeCinqEnCinqEntreUnEtCent()
        ' From the default of 50, Plus gives 55. From 97 it stops at 100 rather than 102, and from
        ' 5 Minus gives 1 rather than 0, so the factor stays within 1 to 100.
        fenetre.Button_ZoomPlus_A.PerformClick()
        Assert.Equal("55", fenetre.Label_FacteurZoom_A.Text)
        fenetre.TrackBar_FacteurDuZoom_A.Value = 97
        fenetre.Button_ZoomPlus_A.PerformClick()
        Assert.Equal("100", fenetre.Label_FacteurZoom_A.Text)
        fenetre.TrackBar_FacteurDuZoom_A.Value = 5
        fenetre.Button_ZoomMoins_A.PerformClick()
        Assert.Equal(1, fenetre.TrackBar_FacteurDuZoom_A.Value)
        Assert.Equal("1", fenetre.Label_FacteurZoom_A.Text)
        ' Le curseur glissé à 25 refait le zoom de la ligne : la vue fait quatre fois le cercle.
        Cliquer(Grille, 1, "Col_Voir")
        fenetre.TrackBar_FacteurDuZoom_A.Value = 25
        ' Setting Value does not raise Scroll, so OnScroll is called by reflection to imitate a
        ' drag. The heights seen here fit diameter × 100 / factor: 10 × 100 / 50 = 20 earlier, and
        ' 10 × 100 / 25 = 40 now.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fenetre.TrackBar_FacteurDuZoom_A, {EventArgs.Empty})
        Assert.Equal("25", fenetre.Label_FacteurZoom_A.Text)
        Assert.Equal(40.0, Vue.Height)
    End Sub

    <Fact>
    Public Sub RafraichirAjouteALaFinLesNouveauxObjetsCaches()
        ' Row 0 is shown first, so the test can check that Refresh keeps its flag and red colour.
        Cliquer(Grille, 0, "Col_Voir")
        Host.Execute("HIDE 1D")
        fenetre.Button_Rafraichir_A.PerformClick()
        ' The second click must not add 1D twice. New hidden objects are appended at the end, not
        ' sorted in, and the total becomes 4.
        fenetre.Button_Rafraichir_A.PerformClick()
        Assert.Equal({"1B", "1C", "2B", "1D"}, Lignes(Grille, "Col_ID"))
        Assert.Equal("CIRCLE Reseau Objet", Lignes(Grille, "Col_Objet", "Col_Calque", "Col_Espace")(3))
        Assert.True(Grille.Rows(0).Cells("Col_FlagVoir").Value)
        Assert.Equal(Color.Red, Grille.Rows(0).DefaultCellStyle.ForeColor)
        Assert.Equal("4", fenetre.Label_NbreTotal_A.Text)
    End Sub

    <Fact>
    Public Sub FermerAvecOuiGardeLesObjetsVisiblesSansSurbrillance()
        Cliquer(Grille, 0, "Col_Voir")
        ' With an object still shown, closing asks whether to keep it visible. Yes leaves 1B
        ' visible without highlight, disposes the window and clears G_Fen_Generale_Ouverte, so the
        ' next OBJCACHES builds a new window.
        Assert.StartsWith("Des objets ont été déclarés temporairement visibles.", Repondre("Yes", Sub() fenetre.Button_Fermer_A.PerformClick()))
        Assert.True(Entite("1B").Visible)
        Assert.False(Entite("1B").Highlighted)
        Assert.True(fenetre.IsDisposed)
        Assert.False(G_Fen_Generale_Ouverte)
        Host.Execute("OBJCACHES")
        Assert.NotSame(fenetre, G_Dlg_Fen)
        Assert.True(G_Dlg_Fen.Visible)
    End Sub

    <Fact>
    Public Sub LaCroixAvecNonRecacheLesObjets()
        Cliquer(Grille, 0, "Col_Voir")
        ' The title-bar close goes through the same question; answering No hides 1B again and
        ' removes its highlight.
        Assert.NotNull(Repondre("No", Sub() fenetre.Close()))
        Assert.False(Entite("1B").Visible)
        Assert.False(Entite("1B").Highlighted)
        Assert.True(fenetre.IsDisposed)
        Assert.False(G_Fen_Generale_Ouverte)
    End Sub

    <Fact>
    Public Sub SansObjetMontreLaFenetreSeFermeSansDemander()
        ' With nothing shown, closing asks no question, so Repondre returns Nothing.
        Assert.Null(Repondre("Yes", Sub() fenetre.Close()))
        Assert.True(fenetre.IsDisposed)
        Assert.False(G_Fen_Generale_Ouverte)
    End Sub

    <Fact>
    Public Sub UnAutreDessinRegleLesObjetsMontresEtFermeLaFenetre()
        Cliquer(Grille, 0, "Col_Voir")
        ' The entity is fetched before the new drawing opens, because Entite reads whichever
        ' document is active at the time of the call.
        Dim ligne = Entite("1B")
        Assert.NotNull(Repondre("Yes", Sub() Host.Execute("OPEN exemple.dxf")))
        Assert.True(ligne.Visible)
        Assert.False(ligne.Highlighted)
        Assert.True(fenetre.IsDisposed)
        Assert.False(G_Fen_Generale_Ouverte)
    End Sub

    <Fact>
    Public Sub ChaqueActionRendLeVerrouDuDessin()
        ' HIDE est refusé tant que le plug-in garde le dessin verrouillé.
        Host.Execute("HIDE 1A")
        ' After each action, HIDE 1A checks that the drawing is free again: the host refuses it
        ' while the plug-in holds the lock.
        Cliquer(Grille, 1, "Col_Voir")
        Host.Execute("HIDE 1A")
        fenetre.Button_VoirSelection_A.PerformClick()
        Host.Execute("HIDE 1A")
        fenetre.Button_Rafraichir_A.PerformClick()
        Host.Execute("HIDE 1A")
    End Sub

    <Fact>
    Public Sub UnObjetSurUnCalqueVerrouilleNeLaissePasDeTransactionOuverte()
        Host.Execute("OPEN verrou.dxf")
        Host.Execute("OBJCACHES")
        ' In verrou.dxf, 3A sits on a locked layer. Showing it fails, yet no transaction may stay
        ' active and 3A must remain hidden.
        CType(G_Dlg_Fen, Fen_ListeDesObjetsCaches).Button_VoirSelection_A.PerformClick()
        Assert.Equal(0, TransactionsOuvertes())
        Assert.False(Entite("3A").Visible)
    End Sub

    <Fact>
    Public Sub AProposSOuvreEnModalEtSeFermeParOK()
        ' The About box is modal. Repondre returns its title because it is not a MsgBox, and after
        ' OK no instance remains open.
        Assert.Equal("A propos", Repondre("OK", Sub() fenetre.Button_Apropos_A.PerformClick()))
        Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of Fen_Apropos))
    End Sub

    <Fact>
    Public Sub UneLigneSansIdentifiantOuInconnueNeChangeRien()
        ' A Nothing handle is refused with a message, and the unknown handle FFFF yields an empty
        ' space and changes nothing. RechercheCellule tells whether a handle has a row; 1D has
        ' none while it is visible.
        Assert.Equal("Vous devez sélectionner une ligne.", Repondre("OK", Sub() fenetre.ActionVisibleInvisible(Nothing, "Objet", "VOIR", "NONFERMER")))
        Assert.Equal("", fenetre.EspaceObjet("FFFF"))
        fenetre.ActionVisibleInvisible("FFFF", "Objet", "VOIR", "NONFERMER")
        Assert.False(fenetre.RechercheCellule("1D"))
        Assert.True(fenetre.RechercheCellule("2B"))
    End Sub

End Class
