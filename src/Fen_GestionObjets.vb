' A docked palette form inside AutoCAD that lists the entities of the active drawing flagged
' invisible, lets the user zoom to them and show or hide them, and makes checked ones visible
' again. The grid is the shared state: the list button fills it with layer, handle and DXF type,
' and every later action reads the handle text back from a row and turns it into an ObjectId. The
' selection label is kept as a running count by the check, select-all and select-none handlers.
' The trackbar value (1 to 100) is read when zooming to an entity, and the zoom buttons step it by
' 5.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Public Class Fen_GestionObjets
    ''' <summary>
    ''' Rebuilds the grid from scratch, so the selection and total counters are reset first. When
    ''' nothing matches, the grid stays empty and both counters stay at zero.
    ''' </summary>
    Sub Button_ListeDesObjetsInvisibles_Click(sender As Object, e As EventArgs) Handles Button_ListeDesObjetsInvisibles.Click
        DataGridView_Liste.Rows.Clear()
        Label_NbreSelection.Text = 0
        Label_NbreTotal.Text = 0
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = acDoc.Editor
        Using acTrans As Transaction = acDoc.TransactionManager.StartTransaction()
            Dim filterlist As TypedValue() = New TypedValue(0) {}
            ' Group code 60 set to 1 marks an entity as invisible, so SelectAll returns only
            ' hidden entities.
            filterlist(0) = New TypedValue(DxfCode.Invisibility, 1)
            Dim filter As SelectionFilter = New SelectionFilter(filterlist)
            Dim objTotal As PromptSelectionResult = ed.SelectAll(filter)
            ' Value is Nothing when the selection finds nothing, so the loop is skipped.
            If Not IsNothing(objTotal.Value) Then
                Dim i As Integer = 0
                For Each SSObjTotal As ObjectId In objTotal.Value.GetObjectIds
                    ' Opened read-only through the transaction started above; only the layer,
                    ' handle and class are read.
                    Dim Obj As Entity = SSObjTotal.GetObject(OpenMode.ForRead)
                    DataGridView_Liste.Rows.Add()
                    DataGridView_Liste.Rows.Item(i).Cells("col_calque").Value = Obj.Layer
                    DataGridView_Liste.Rows.Item(i).Cells("col_ID").Value = Obj.Handle.ToString
                    DataGridView_Liste.Rows.Item(i).Cells("col_Objet").Value = SSObjTotal.ObjectClass.DxfName
                    i = i + 1
                Next
                ' The total comes from the grid's row count after filling, not from the selection
                ' set.
                Label_NbreTotal.Text = DataGridView_Liste.Rows.Count.ToString
            End If
        End Using
    End Sub

    Private Sub Button_SelectionTOUT_Click(sender As Object, e As EventArgs) Handles Button_SelectionTOUT.Click
        For i = 0 To DataGridView_Liste.Rows.Count - 1
            DataGridView_Liste.Rows.Item(i).Cells("Col_selection").Value = True
        Next
        ' Keeps the counter in step with the check boxes so that later single clicks can add or
        ' subtract one from it.
        Label_NbreSelection.Text = DataGridView_Liste.Rows.Count.ToString
    End Sub

    Private Sub Button_SelectionAucun_Click(sender As Object, e As EventArgs) Handles Button_SelectionAucun.Click
        For i = 0 To DataGridView_Liste.Rows.Count - 1
            DataGridView_Liste.Rows.Item(i).Cells("Col_selection").Value = False
        Next
        Label_NbreSelection.Text = 0
    End Sub

    ''' <summary>
    ''' A click on a check box flips the row's selection and adjusts the counter by one. A click on
    ''' a button cell shows the entity (column 0) or hides it (any other button column), then zooms
    ''' the view onto it.
    ''' </summary>
    Private Sub DataGridView_Liste_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Liste.CellClick
        Dim DeplacementSurCAD As Boolean = True
        If TypeOf (DataGridView_Liste.CurrentCell) Is DataGridViewCheckBoxCell Then
            ' Commits any pending edit so the cell value read next is the state before this click;
            ' the handler then sets the opposite value itself.
            DataGridView_Liste.EndEdit()
            Dim state As Boolean = DataGridView_Liste.CurrentCell.Value
            If state = True Then
                Label_NbreSelection.Text = Val(Label_NbreSelection.Text) - 1
                DataGridView_Liste.CurrentCell.Value = False
            Else
                Label_NbreSelection.Text = Val(Label_NbreSelection.Text) + 1
                DataGridView_Liste.CurrentCell.Value = True
            End If
        End If

        If TypeOf (DataGridView_Liste.CurrentCell) Is DataGridViewButtonCell Then
            ' Only the column index decides the action: column 0 means show, so the row is flagged
            ' and painted red; any other button column means hide, black.
            If DataGridView_Liste.CurrentCell.ColumnIndex = 0 Then
                DeplacementSurCAD = True
            Else
                DeplacementSurCAD = False
            End If
            Dim CodeID As String = ""
            CodeID = DataGridView_Liste.CurrentRow.Cells("Col_iD").Value
            If CodeID = "" Then
                MsgBox("Vous n'avez pas sélectionné un élément.")
                Exit Sub
            End If

            Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim ed As Editor = acDoc.Editor
            Dim db As Database = acDoc.Database
            Dim ext As Extents3d
            ' A handle that is not valid hex, or one with no object in the database, throws; the
            ' message goes to the command line and the grid is left unchanged.
            Try
                'conversion de l'hanle hexadécimal en valeur numérique
                Dim longHandle As Int64 = Convert.ToInt64(CodeID, 16)
                Dim hand As Handle = New Handle(longHandle)
                'conversion de l'hanle number en objectID
                Dim ObjID As ObjectId = db.GetObjectId(False, hand, 0)
                ' The palette is modeless, so it locks the document before writing to it.
                Using acDocLock As DocumentLock = acDoc.LockDocument(), trans As Transaction = acDoc.TransactionManager.StartTransaction()
                    Application.DocumentManager.MdiActiveDocument.Editor.Regen()
                    Dim Obj As Entity = trans.GetObject(ObjID, OpenMode.ForWrite)
                    If DeplacementSurCAD = True Then
                        DataGridView_Liste.CurrentRow.Cells("Col_FlagVoir").Value = True
                        DataGridView_Liste.CurrentRow.DefaultCellStyle.ForeColor = Color.Red
                        Obj.Visible = True
                    Else
                        DataGridView_Liste.CurrentRow.Cells("Col_FlagVoir").Value = False
                        DataGridView_Liste.CurrentRow.DefaultCellStyle.ForeColor = Color.Black
                        Obj.Visible = False
                    End If
                    ext = Obj.GeometricExtents
                    ' GeometricExtents are in world coordinates; the inverse UCS matrix brings
                    ' them into the current UCS before the 2D view is built from their X and Y.
                    ext.TransformBy(ed.CurrentUserCoordinateSystem.Inverse)
                    Dim acView As New ViewTableRecord(), ptCenter As New Point2d(), ptMin As New Point2d(), ptMax As New Point2d()
                    ptMin = New Point2d(ext.MinPoint.X, ext.MinPoint.Y)
                    ptMax = New Point2d(ext.MaxPoint.X, ext.MaxPoint.Y)
                    ptCenter = ptMin + ((ptMax - ptMin) / 2.0)
                    acView.CenterPoint = ptCenter
                    ' Height and width are the extents' size scaled by (1 + trackbar/100). With a
                    ' min Y of 10, a max Y of 30 and the trackbar at 50: 30 + 15 − (10 + 5) = 30,
                    ' which is the height of 20 times 1.5.
                    acView.Height = ptMax.Y + (ptMax.Y * (TrackBar_FacteurDuZoom.Value / 100)) - (ptMin.Y + (ptMin.Y * (TrackBar_FacteurDuZoom.Value / 100)))
                    acView.Width = ptMax.X + (ptMax.X * (TrackBar_FacteurDuZoom.Value / 100)) - (ptMin.X + (ptMin.X * (TrackBar_FacteurDuZoom.Value / 100)))
                    ed.SetCurrentView(acView)
                    ' Highlighting happens inside the transaction, after the view change, so the
                    ' entity stands out in the new view.
                    Obj.Highlight()
                    trans.Commit()
                End Using
                ed.UpdateScreen()
            Catch ex As System.Exception
                ed.WriteMessage("Exception: " + ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets the current view either to a box from pMin to pMax or to a window of the current view's
    ''' size centred on pCenter. A non-zero dFactor multiplies the resulting size; with zero the
    ''' size is left as is.
    ''' </summary>
    Sub Action_Zoom(ByVal pMin As Point3d, ByVal pMax As Point3d, ByVal pCenter As Point3d, ByVal dFactor As Double)
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim database As Database = doc.Database
        Dim CurrentVPort As Integer = Application.GetSystemVariable("CVPORT")

        ' Get the extents of the current space when no points 
        ' or only a center point is provided (lower left and upper right)
        If database.TileMode = True Then
            ' Both corners at the origin means no box was given, so the drawing extents are used:
            ' model space when TileMode is on.
            If pMin.Equals(New Point3d()) And pMax.Equals(New Point3d()) Then
                pMin = database.Extmin
                pMax = database.Extmax
            End If
        Else
            ' In a layout, CVPORT 1 is paper space and uses the paper-space extents; any other
            ' viewport uses the model-space extents.
            If CurrentVPort = 1 Then
                If pMin.Equals(New Point3d()) And pMax.Equals(New Point3d()) Then
                    pMin = database.Pextmin
                    pMax = database.Pextmax
                End If
            Else
                If pMin.Equals(New Point3d()) And pMax.Equals(New Point3d()) Then
                    pMin = database.Extmin
                    pMax = database.Extmax
                End If
            End If
        End If
        Using tr As Transaction = database.TransactionManager.StartTransaction()
            Using view As ViewTableRecord = doc.Editor.GetCurrentView()
                Dim extents As Extents3d
                ' Builds the world-to-display matrix from the view direction, target and twist;
                ' its inverse maps world points into display coordinates.
                Dim WCS2DCS As Matrix3d = Matrix3d.PlaneToWorld(view.ViewDirection)
                WCS2DCS = Matrix3d.Displacement(view.Target - Point3d.Origin) * WCS2DCS
                WCS2DCS = Matrix3d.Rotation(-view.ViewTwist, view.ViewDirection, view.Target) * WCS2DCS
                ' If a center point has been specified,
                ' then set the new center point for the screen
                If pCenter.DistanceTo(Point3d.Origin) <> 0 Then
                    ' A non-origin centre replaces the corners with a box the size of the current
                    ' view around that centre.
                    pMin = New Point3d((pCenter.X - view.Width / 2), (pCenter.Y - view.Height / 2), 0)
                    pMax = New Point3d((view.Width / 2 + pCenter.X), (view.Height / 2 + pCenter.Y), 0)
                End If
                ' Get the extents of the view
                Using line As New Line(pMin, pMax)
                    ' A temporary line's bounds give min and max corners in the right order, even
                    ' if pMin and pMax were passed swapped.
                    extents = New Extents3d(line.Bounds.Value.MinPoint, line.Bounds.Value.MaxPoint)
                End Using
                Dim viewHgt As Double
                Dim viewWdh As Double
                Dim center As Point2d
                Dim ViewRatio As Double
                ViewRatio = (view.Width / view.Height)
                extents.TransformBy(WCS2DCS.Inverse)
                ' Calculate the new view's center point and dimensions
                If pCenter.DistanceTo(Point3d.Origin) <> 0 Then
                    viewWdh = view.Width
                    viewHgt = view.Height
                    ' Only when no scale factor is given is the centre mapped into display
                    ' coordinates before use.
                    If dFactor = 0 Then
                        pCenter = pCenter.TransformBy(WCS2DCS.Inverse)
                    End If
                    center = New Point2d(pCenter.X, pCenter.Y)
                Else
                    ' Use the extents to determine the view's dimensions
                    viewWdh = extents.MaxPoint.X - extents.MinPoint.X
                    viewHgt = extents.MaxPoint.Y - extents.MinPoint.Y
                    center = New Point2d(((extents.MaxPoint.X + extents.MinPoint.X) * (0.5)), ((extents.MaxPoint.Y + extents.MinPoint.Y) * (0.5)))
                End If
                ' Grows the height to keep the window's aspect ratio. With a ratio of 2 and a box
                ' 200 wide by 50 high, 200 > 100, so the height becomes 100.
                If viewWdh > (viewHgt * ViewRatio) Then viewHgt = viewWdh / ViewRatio
                ' Set the zoom factor for the new view
                If dFactor <> 0 Then
                    view.Height = viewHgt * dFactor
                    view.Width = viewWdh * dFactor
                End If
                ' Set the center of the view
                view.CenterPoint = center
                doc.Editor.SetCurrentView(view)
            End Using
            tr.Commit()
        End Using
    End Sub

    Private Sub TrackBar_FacteurDuZoom_Scroll(sender As Object, e As EventArgs) Handles TrackBar_FacteurDuZoom.Scroll
        ' Shows the current percentage as the tooltip title while the user drags.
        ToolTip_InfoZoom.ToolTipTitle = TrackBar_FacteurDuZoom.Value.ToString
    End Sub

    Private Sub Button_ZoomMoins_Click(sender As Object, e As EventArgs) Handles Button_ZoomMoins.Click
        ' Steps down by 5 but never below 1; for example, a value of 3 becomes 1, not −2.
        If (TrackBar_FacteurDuZoom.Value - 5) <= 0 Then
            TrackBar_FacteurDuZoom.Value = 1
        Else
            TrackBar_FacteurDuZoom.Value = TrackBar_FacteurDuZoom.Value - 5
        End If
    End Sub

    Private Sub Button_ZoomPlus_Click(sender As Object, e As EventArgs) Handles Button_ZoomPlus.Click
        ' Steps up by 5 and clamps at 100.
        If (TrackBar_FacteurDuZoom.Value + 5) >= 100 Then
            TrackBar_FacteurDuZoom.Value = 100
        Else
            TrackBar_FacteurDuZoom.Value = TrackBar_FacteurDuZoom.Value + 5
        End If
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim Indx As Integer
        For Indx = 0 To DataGridView_Liste.RowCount - 1
            ' Each checked row is handled on its own, so one bad handle only skips that entity.
            If DataGridView_Liste.Rows.Item(Indx).Cells("Col_Selection").Value = True Then
                ActionVisible(DataGridView_Liste.Rows.Item(Indx).Cells("Col_ID").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes one entity visible from its hex handle text. Each call locks the document and commits
    ''' its own transaction; an empty handle shows a message and changes nothing.
    ''' </summary>
    Sub ActionVisible(CodeID As String)
        If CodeID = "" Then
            MsgBox("Vous n'avez pas sélectionné un élément.")
            Exit Sub
        End If

        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = acDoc.Editor
        Dim db As Database = acDoc.Database

        Try
            'conversion de l'hanle hexadécimal en valeur numérique
            Dim longHandle As Int64 = Convert.ToInt64(CodeID, 16)
            Dim hand As Handle = New Handle(longHandle)
            'conversion de l'hanle number en objectID
            Dim ObjID As ObjectId = db.GetObjectId(False, hand, 0)
            ' The lock is taken before the transaction and both are released together by the Using
            ' block.
            Using acDocLock As DocumentLock = acDoc.LockDocument(), trans As Transaction = acDoc.TransactionManager.StartTransaction()
                Application.DocumentManager.MdiActiveDocument.Editor.Regen()
                Dim Obj As Entity = trans.GetObject(ObjID, OpenMode.ForWrite)
                Obj.Visible = True
                trans.Commit()
            End Using
        Catch ex As System.Exception
            ed.WriteMessage("Exception: " + ex.ToString())
        End Try
    End Sub
    ' Fermer cache la palette ; GESTIONOBJETS la montre de nouveau.
    Private Sub Button_Annuler_Click(sender As Object, e As EventArgs) Handles Button_Annuler.Click
        ObjPalette.Visible = False
        ' Cleared along with hiding the palette, so the flag matches what is shown.
        G_Palette_OBJ_Ouverte = False
    End Sub

    ''' <summary>
    ''' Setting Value from the zoom buttons does not raise Scroll, so the title is refreshed here
    ''' each time the tooltip pops up.
    ''' </summary>
    Private Sub ToolTip_InfoZoom_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip_InfoZoom.Popup
        ToolTip_InfoZoom.ToolTipTitle = TrackBar_FacteurDuZoom.Value.ToString
    End Sub


End Class
