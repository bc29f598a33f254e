' Lists the active drawing's invisible entities in a grid and lets the user show, hide, highlight
' and zoom to them one row at a time or all at once. The grid is the only record of each entity:
' its hex handle string in Col_ID is parsed back into an ObjectId whenever an entity has to be
' changed, and Col_Espace holds the layout it belongs to. Col_FlagVoir marks rows made visible
' during the session, and closing the window asks whether those entities stay visible or are
' hidden again. Load subscribes to document and system variable events and FormClosing removes
' them, with G_VientDe preventing the close routine from running twice.
Imports System.ComponentModel
Imports System.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
''' <summary>
''' Works together with shared variables (G_CTAB, G_VientDe, G_Flag_BoutonZoom,
''' G_Fen_Generale_Ouverte) that outlive the form and are read by its event handlers.
''' </summary>
Public Class Fen_ListeDesObjetsCaches

    '---------------------------------------------------------------------
    Private Sub Button_SelectionTOUT_A_Click(sender As Object, e As EventArgs) Handles Button_SelectionTOUT_A.Click
        ' Ticks every row's check box and sets the selection counter to the row count, so the
        ' counter and the check boxes agree afterwards.
        Dim i As Integer
        For i = 0 To DataGridView_Liste_A.Rows.Count - 1
            DataGridView_Liste_A.Rows(i).Cells("Col_selection").Value = True
        Next i
        '
        Label_NbreSelection_A.Text = DataGridView_Liste_A.Rows.Count.ToString
    End Sub

    '---------------------------------------------------------------------
    Private Sub Button_SelectionAucun_A_Click(sender As Object, e As EventArgs) Handles Button_SelectionAucun_A.Click
        ' Clears every check box; the counter is reset to zero to match, which CellClick then
        ' adjusts by one per click.
        Dim i As Integer
        For i = 0 To DataGridView_Liste_A.Rows.Count - 1
            DataGridView_Liste_A.Rows(i).Cells("Col_selection").Value = False
        Next i
        '
        Label_NbreSelection_A.Text = 0
    End Sub

    '---------------------------------------------------------------------
    Private Sub Button_ZoomMoins_A_Click(sender As Object, e As EventArgs) Handles Button_ZoomMoins_A.Click
        ' Steps the zoom percentage down by 5 but never below 1, e.g. 12 gives 7 while 4 gives 1,
        ' so the 1 / (value / 100) factor in CellClick never divides by zero.
        If TrackBar_FacteurDuZoom_A.Value - 5 > 0 Then
            TrackBar_FacteurDuZoom_A.Value -= 5
        Else
            TrackBar_FacteurDuZoom_A.Value = 1
        End If
        Label_FacteurZoom_A.Text = TrackBar_FacteurDuZoom_A.Value
    End Sub

    '---------------------------------------------------------------------
    ' Evenement quand ont bouge le scroll bar zoom
    Private Sub TrackBar_FacteurDuZoom_A_Scroll(sender As Object, e As EventArgs) Handles TrackBar_FacteurDuZoom_A.Scroll
        ' Changes here only re-zoom when the current cell is in column 0 (the "show" button) and
        ' the row is flagged visible, so a hidden entity is not zoomed onto.
        ToolTip_InfoZoom.ToolTipTitle = TrackBar_FacteurDuZoom_A.Value.ToString
        Label_FacteurZoom_A.Text = TrackBar_FacteurDuZoom_A.Value()
        '
        ' On refait un Zoom
        G_Flag_BoutonZoom = True
        ' CellClick reads CurrentCell and CurrentRow rather than its event arguments, which is why
        ' it can be called with Nothing to repeat the zoom on the current row at the new factor.
        If DataGridView_Liste_A.CurrentCellAddress.X = 0 AndAlso DataGridView_Liste_A.CurrentRow.Cells("Col_FlagVoir").Value = True Then
            DataGridView_Liste_A_CellClick(Nothing, Nothing)
        End If
    End Sub

    '---------------------------------------------------------------------
    Private Sub Button_ZoomPlus_A_Click(sender As Object, e As EventArgs) Handles Button_ZoomPlus_A.Click
        ' Steps the zoom percentage up by 5 and caps it at 100, e.g. 97 becomes 100, which gives a
        ' zoom factor of exactly 1.
        If TrackBar_FacteurDuZoom_A.Value + 5 < 100 Then
            TrackBar_FacteurDuZoom_A.Value += 5
        Else
            TrackBar_FacteurDuZoom_A.Value = 100
        End If
        Label_FacteurZoom_A.Text = TrackBar_FacteurDuZoom_A.Value
    End Sub

    '---------------------------------------------------------------------
    Public Sub Button_ListeDesObjetsInvisibles_A_Click(sender As Object, e As EventArgs) Handles Button_ListeDesObjetsInvisibles_A.Click
        ' Rebuilds the grid from scratch, so any Col_FlagVoir marks and row colours from earlier
        ' actions are lost; the counters are reset before the new rows are counted.
        DataGridView_Liste_A.Rows.Clear()
        Label_NbreSelection_A.Text = 0
        Label_NbreTotal_A.Text = 0

        '
        G_CTAB = CStr(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("CTAB"))

        '
        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acDocEditor As Editor = acDoc.Editor
        Using acDocLock As DocumentLock = acDoc.LockDocument(), acTrans As Transaction = acDoc.TransactionManager.StartTransaction
            ' The filter on DxfCode.Invisibility = 1 makes SelectAll return only entities whose
            ' visibility flag is off, across all spaces.
            Dim aTypedVal(0) As TypedValue
            aTypedVal(0) = New TypedValue(DxfCode.Invisibility, 1)
            Dim SelFilter As New SelectionFilter(aTypedVal)
            Dim SelRes As PromptSelectionResult = acDocEditor.SelectAll(SelFilter)
            '
            If Not IsNothing(SelRes.Value) Then
                ' When nothing matches, SelRes.Value is Nothing and the grid stays empty with the
                ' total at 0.
                Dim i As Integer = 0
                ' Pour chaque ID trouvé
                For Each ID As ObjectId In SelRes.Value.GetObjectIds
                    Dim obj As Entity
                    obj = CType(ID.GetObject(OpenMode.ForRead), Entity)

                    ' Rows are appended to an empty grid in the same order as the loop, so index i
                    ' always addresses the row just added.
                    DataGridView_Liste_A.Rows.Add()
                    '
                    ' Nom du calque
                    DataGridView_Liste_A.Rows(i).Cells("col_calque").Value = obj.Layer
                    '
                    ' CODE ID
                    DataGridView_Liste_A.Rows(i).Cells("col_ID").Value = obj.Handle.ToString()
                    '
                    ' Nom de l'objet
                    DataGridView_Liste_A.Rows(i).Cells("col_Objet").Value = ID.ObjectClass.DxfName
                    '
                    ' Nom de l'espace
                    DataGridView_Liste_A.Rows(i).Cells("col_Espace").Value = EspaceObjet(obj.Handle.ToString())
                    '
                    i += 1
                Next

                Label_NbreTotal_A.Text = DataGridView_Liste_A.Rows.Count.ToString

            End If

            acTrans.Commit()
        End Using
    End Sub

    '-------------------------------------------------------------------------------------------
    Public Function EspaceObjet(ByVal CodeID As String) As Object
        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acDocBase As Database = acDoc.Database
        Using acDocLock As DocumentLock = acDoc.LockDocument(), acTrans As Transaction = acDoc.TransactionManager.StartTransaction
            Dim LayoutName As String = ""
            Try
                ' Handle.ToString produces hexadecimal text, so it is parsed back with base 16
                ' before building the Handle.
                Dim ConversionVersInteger As Long = Convert.ToInt64(CodeID, 16)
                '
                Dim acHandle As Handle = New Handle(ConversionVersInteger)
                Dim acID As ObjectId
                acID = acDocBase.GetObjectId(False, acHandle, 0)
                '
                Using t As Transaction = acDoc.TransactionManager.StartTransaction()
                    Dim acEnt As Entity = t.GetObject(acID, OpenMode.ForRead)
                    ' An entity's owner is the block table record of its space, and that record's
                    ' LayoutId leads to the Layout whose name is reported.
                    Dim record As BlockTableRecord = t.GetObject(acEnt.OwnerId, OpenMode.ForRead)
                    Dim layout As Autodesk.AutoCAD.DatabaseServices.Layout = t.GetObject(record.LayoutId, OpenMode.ForRead)
                    LayoutName = layout.LayoutName
                    '
                    t.Commit()
                End Using
            Catch
                '
            End Try
            If LayoutName = "Model" Then
                Return "Objet"
            Else
                Return LayoutName
            End If
        End Using
        '
    End Function

    '---------------------------------------------------------------------
    Public Sub Button_VOIRSELECTION_A_Click(sender As Object, e As EventArgs) Handles Button_VoirSelection_A.Click
        ' Applies "show" to every row, whatever its space: each row is flagged, coloured red and
        ' its entity made visible and highlighted, with no zoom.
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        For i = 0 To DataGridView_Liste_A.RowCount - 1
            '
            DataGridView_Liste_A.Rows(i).Cells("Col_FlagVoir").Value = True
            '
            DataGridView_Liste_A.Rows(i).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
            '
            ' Appel action
            ActionVisibleInvisible(DataGridView_Liste_A.Rows(i).Cells("Col_ID").Value, DataGridView_Liste_A.Rows(i).Cells("Col_Espace").Value, "VOIR", "NONFERMER")
        Next i
        Cursor.Current = Cursors.Default
    End Sub

    '---------------------------------------------------------------------
    Public Sub ActionVisibleInvisible(ByVal CodeID As String, ByVal Espace As String, ByVal Action As String, ByVal Fermeture As String)
        ' A Nothing cell value also compares equal to "" here, so empty rows stop with a message
        ' before any parsing.
        If CodeID = "" Then
            MsgBox("Vous devez sélectionner une ligne.")
            Exit Sub
        End If
        '
        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acDocEdit As Editor
        acDocEdit = acDoc.Editor
        Dim acDocBase As Database = acDoc.Database
        '
        Try

            ' Parsing and the handle lookup sit inside the Try, so a malformed or stale handle
            ' ends in the logged exception rather than a crash.
            Dim ConversionVersInteger As Long = Convert.ToInt64(CodeID, 16)
            '
            Dim acHandle As Handle = New Handle(ConversionVersInteger)
            Dim acID As ObjectId
            acID = acDocBase.GetObjectId(False, acHandle, 0)
            Using acDocLock As DocumentLock = acDoc.LockDocument(), acTrans As Transaction = acDoc.TransactionManager.StartTransaction()
                '
                Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor.Regen()
                '
                Dim acEnt As Entity = acTrans.GetObject(acID, OpenMode.ForWrite)
                '
                If Action = "VOIR" Then
                    ' The entity is opened for write in the locked transaction; the change only
                    ' persists through the Commit below.
                    acEnt.Visible = True
                Else
                    acEnt.Visible = False
                End If
                '
                If Fermeture = "FERMER" Then
                    acEnt.Unhighlight()
                Else
                    acEnt.Highlight()
                End If
                acTrans.Commit()
            End Using
            ' Refreshes the display after the transaction is committed so the new visibility and
            ' highlight appear.
            acDocEdit.UpdateScreen()
            '
        Catch ex As System.Exception
            acDocEdit.WriteMessage("Exception " & ex.ToString)
        End Try
    End Sub

    '---------------------------------------------------------------------
    Private Sub DataGridView_Liste_A_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Liste_A.CellClick
        ' Handles two kinds of clicks: a check box cell toggles the selection and the counter, and
        ' a button cell shows or hides the row's entity and zooms to it. Button actions only run
        ' when the row's space equals the current layout, since the zoom acts on the current view.
        Dim boutonFlag As Boolean = True

        '
        G_CTAB = CStr(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("CTAB"))
        If G_CTAB = "Model" Then
            G_CTAB = "Objet"
        End If

        If TypeOf DataGridView_Liste_A.CurrentCell Is DataGridViewCheckBoxCell Then
            ' EndEdit commits the pending edit so Value holds the check box state, which is then
            ' flipped and stored explicitly while the counter changes by one, e.g. ticking an
            ' unticked box takes the label from 3 to 4.
            DataGridView_Liste_A.EndEdit()
            Dim Coche As Boolean = DataGridView_Liste_A.CurrentCell.Value
            If Coche Then
                Label_NbreSelection_A.Text = Val(Label_NbreSelection_A.Text) - 1
                DataGridView_Liste_A.CurrentCell.Value = False
            Else
                Label_NbreSelection_A.Text = Val(Label_NbreSelection_A.Text) + 1
                DataGridView_Liste_A.CurrentCell.Value = True
            End If
        End If
        ' Buttons are only acted on when the row's space is the one currently displayed; otherwise
        ' the Else branch explains which space to switch to.
        If (TypeOf DataGridView_Liste_A.CurrentCell Is DataGridViewButtonCell And DataGridView_Liste_A.CurrentRow.Cells("Col_Espace").Value = G_CTAB) Then
            '
            ' Voir ou Cacher ?
            If DataGridView_Liste_A.CurrentCell.ColumnIndex = 0 Then
                ' Ici c'est Voir
                boutonFlag = True
            Else
                ' Ici c'est Cacher
                boutonFlag = False
            End If
            '
            Dim LeID As String
            LeID = ""
            ' Reads Col_iD, which refers to the same Col_ID column, because DataGridView column
            ' name lookup is case-insensitive.
            LeID = DataGridView_Liste_A.CurrentRow.Cells("Col_iD").Value
            ' 
            If LeID = "" Then
                MsgBox("Vous devez sélectionner une ligne.")
                Exit Sub
            End If
            '
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acDocEdit As Editor
            Using acDocLock As DocumentLock = acDoc.LockDocument()
                acDocEdit = acDoc.Editor
                Dim acDocBase As Database = acDoc.Database
                '
                Using acTrans As Transaction = acDoc.TransactionManager.StartTransaction()
                    ' The row's flag and colour are updated together with the entity: red with
                    ' Col_FlagVoir True for shown entities, black with False for hidden ones, so
                    ' the close routine knows what was changed.
                    Try
                        '
                        Dim ConversionVersInteger As Long = Convert.ToInt64(LeID, 16)
                        '
                        Dim acHandle As Handle = New Handle(ConversionVersInteger)
                        Dim acID As ObjectId
                        acID = acDocBase.GetObjectId(False, acHandle, 0)
                        Dim acEnt As Entity = acTrans.GetObject(acID, OpenMode.ForWrite)
                        '
                        If boutonFlag Then
                            ' Ici c'est Voir
                            DataGridView_Liste_A.CurrentRow.Cells("Col_FlagVoir").Value = True
                            DataGridView_Liste_A.CurrentRow.DefaultCellStyle.ForeColor = System.Drawing.Color.Red
                            acEnt.Visible = True
                        Else
                            ' Ici c'est Cacher
                            DataGridView_Liste_A.CurrentRow.Cells("Col_FlagVoir").Value = False
                            DataGridView_Liste_A.CurrentRow.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                            acEnt.Visible = False
                        End If
                        '
                        ' Zoom sur l'objet
                        Dim ext As Extents3d = acEnt.GeometricExtents
                        '
                        ' convert acEnt entity dimensions to ucs
                        ext.TransformBy(acDocEdit.CurrentUserCoordinateSystem.Inverse)
                        '
                        ' do zoom
                        Action_Zoom(ext.MinPoint, ext.MaxPoint, Nothing, 1 / (TrackBar_FacteurDuZoom_A.Value / 100))
                        '
                        acEnt.Highlight()
                        acTrans.Commit()
                        acTrans.Dispose()
                        acDocEdit.UpdateScreen()
                        ' G_Flag_BoutonZoom is set by the trackbar's Scroll handler before it
                        ' calls this method and is cleared here on both the success and error
                        ' paths.
                        G_Flag_BoutonZoom = False
                        '
                    Catch ex As System.Exception
                        G_Flag_BoutonZoom = False
                        acDocEdit.WriteMessage("Exception " & ex.ToString)
                        Exit Sub
                    End Try
                    '
                End Using
            End Using
        Else
            If (TypeOf DataGridView_Liste_A.CurrentCell Is DataGridViewButtonCell) Then
                ' Chr(34) wraps the space name in double quotes inside the message.
                MsgBox("Vous devez vous placer sur l'espace " & Chr(34) & DataGridView_Liste_A.CurrentRow.Cells("Col_Espace").Value & Chr(34) & vbCrLf & " pour pouvoir VISUALISER ou CACHER l'objet", MsgBoxStyle.Information, "Erreur Visualisation")
            End If
        End If
    End Sub

    '---------------------------------------------------------------------
    Public Sub Action_Zoom(ByVal pMin As Point3d, ByVal pMax As Point3d, ByVal pCenter As Point3d, ByVal dFactor As Double)
        '
        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        '
        Dim acDocBase As Database = acDoc.Database
        Dim iVport As Integer = System.Convert.ToInt32(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("CVPORT"))
        ' Point3d is a structure, so Nothing gives the origin; it serves as the "no corners given"
        ' and "no centre given" marker.
        Dim pt3d As Point3d = Nothing
        '
        ' if paper space & Model space.
        If acDocBase.TileMode() = True Then
            ' With TILEMODE on, model space is shown, so the model extents are used.
            If pMin.Equals(pt3d) And pMax.Equals(pt3d) Then
                pMin = acDocBase.Extmin
                pMax = acDocBase.Extmax
            End If
            ' paper space Or inside viewport
        Else
            ' CVPORT 1 is the paper space viewport itself, so paper extents apply; any other
            ' viewport number means a model space viewport in a layout, which uses the model
            ' extents.
            If (iVport = 1) Then
                If pMin.Equals(pt3d) And pMax.Equals(pt3d) Then
                    pMin = acDocBase.Pextmin
                    pMax = acDocBase.Pextmax
                End If
            Else
                If pMin.Equals(pt3d) And pMax.Equals(pt3d) Then
                    pMin = acDocBase.Extmin
                    pMax = acDocBase.Extmax
                End If
            End If
        End If

        '
        ' create view Port table pointer and start transaction
        Using acDocLock As DocumentLock = acDoc.LockDocument(), acTrans As Transaction = acDocBase.TransactionManager.StartTransaction()
            Using acView As ViewTableRecord = acDoc.Editor.GetCurrentView()

                ' the view's display-to-world matrix, inverted below
                Dim WCS2DCS As Matrix3d = Autodesk.AutoCAD.Geometry.Matrix3d.PlaneToWorld(acView.ViewDirection)
                WCS2DCS = Autodesk.AutoCAD.Geometry.Matrix3d.Displacement(acView.Target - Point3d.Origin) * WCS2DCS
                WCS2DCS = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-acView.ViewTwist, acView.ViewDirection, acView.Target) * WCS2DCS

                Dim extents As Extents3d

                ' if called the zoomAuto
                If Not pCenter.DistanceTo(Point3d.Origin) = 0 Then
                    ' For a centred zoom, the window is one current view size around pCenter.
                    pMin = New Point3d(pCenter.X - (acView.Width / 2), pCenter.Y - (acView.Height / 2), 0)
                    pMax = New Point3d((acView.Width / 2) + pCenter.X, (acView.Height / 2) + pCenter.Y, 0)
                End If

                '
                ' get extents from points found  
                Using acLine As New Line(pMin, pMax)
                    ' A temporary Line is built only to get its bounds, which orders the two
                    ' corners into a proper minimum and maximum whatever order they were passed
                    ' in.
                    extents = New Extents3d(acLine.Bounds.Value.MinPoint, acLine.Bounds.Value.MaxPoint)
                End Using

                Dim dViewRatio As Double
                ' View width over height, used below so the new window keeps the screen's aspect
                ' ratio.
                dViewRatio = (acView.Width / acView.Height)

                ' get the matrix used to convert from WC to DC and invert it.
                WCS2DCS = WCS2DCS.Inverse
                ' transform extents from WC to DC
                extents.TransformBy(WCS2DCS)

                Dim viewWidth As Double
                Dim viewHeight As Double
                Dim newCenter As Point2d
                '
                ' if called the zoomAuto
                If Not pCenter.DistanceTo(Point3d.Origin) = 0 Then
                    ' Centred zoom keeps the current size; the centre is only moved into view
                    ' coordinates when no factor is given.
                    viewWidth = acView.Width
                    viewHeight = acView.Height
                    ' if no zoom factor.
                    If dFactor = 0 Then
                        pCenter = pCenter.TransformBy(WCS2DCS)
                    End If
                    ' set the new view center 
                    newCenter = New Point2d(pCenter.X, pCenter.Y)
                Else
                    ' Otherwise the window is the extents box in view coordinates, centred on its
                    ' midpoint.
                    viewWidth = extents.MaxPoint.X - extents.MinPoint.X
                    viewHeight = extents.MaxPoint.Y - extents.MinPoint.Y

                    ' set the new view center 
                    newCenter = New Point2d(((extents.MaxPoint.X + extents.MinPoint.X) * 0.5), ((extents.MaxPoint.Y + extents.MinPoint.Y) * 0.5))
                End If

                ' A window wider than the aspect ratio allows gets a taller height to match, e.g.
                ' extents 40 × 10 with a ratio of 2: 40 > 20, so the height becomes 20, and a
                ' factor of 2 then gives a 80 × 40 view.
                If viewWidth > (viewHeight * dViewRatio) Then
                    viewHeight = (viewWidth / dViewRatio)
                End If

                ' A factor of 0 leaves Height and Width as they were, so only the centre moves.
                If (Not (dFactor = 0)) Then
                    acView.Height = viewHeight * dFactor
                    acView.Width = viewWidth * dFactor
                End If

                ' SetCurrentView applies the edited copy; changing acView alone does not move the
                ' display.
                acView.CenterPoint = newCenter
                ' Update the current view
                acDoc.Editor.SetCurrentView(acView)

            End Using
            '
            acTrans.Commit()
        End Using
    End Sub

    '---------------------------------------------------------------------
    Public Sub Button_Fermer_A_Click(sender As Object, e As EventArgs) Handles Button_Fermer_A.Click
        ' Checks whether any row is flagged as shown; if so, asks the user whether those entities
        ' stay visible (unhighlighted) or are hidden again. It then sets G_VientDe to "Fermer" so
        ' FormClosing does not repeat this routine during Me.Close.
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        Dim UnElementAVoir As Boolean
        ' The loop only detects whether at least one flag is set; rows without a flag are not
        ' touched in either branch below.
        For i = 0 To DataGridView_Liste_A.RowCount - 1
            If DataGridView_Liste_A.Rows(i).Cells("Col_FlagVoir").Value = True Then
                UnElementAVoir = True
            End If
        Next
        If UnElementAVoir = True Then
            Dim reponse As MsgBoxResult = MsgBox("Des objets ont été déclarés temporairement visibles." & vbCrLf & "Voulez-vous les rendre visible à la fermeture de la fenêtre ?", MsgBoxStyle.YesNo)
            If reponse = MsgBoxResult.Yes Then
                ' On les remet visibles
                For i = 0 To DataGridView_Liste_A.RowCount - 1
                    If DataGridView_Liste_A.Rows(i).Cells("Col_FlagVoir").Value = True Then
                        ' "FERMER" removes the highlight added while the window was open; "VOIR"
                        ' keeps the entity visible.
                        ActionVisibleInvisible(DataGridView_Liste_A.Rows(i).Cells("Col_ID").Value, DataGridView_Liste_A.Rows(i).Cells("Col_Espace").Value, "VOIR", "FERMER")
                    End If
                Next
            Else
                ' On les recache
                For i = 0 To DataGridView_Liste_A.RowCount - 1
                    If DataGridView_Liste_A.Rows(i).Cells("Col_FlagVoir").Value = True Then
                        ' "CACHER" is not "VOIR", so ActionVisibleInvisible hides the entity
                        ' again.
                        ActionVisibleInvisible(DataGridView_Liste_A.Rows(i).Cells("Col_ID").Value, DataGridView_Liste_A.Rows(i).Cells("Col_Espace").Value, "CACHER", "FERMER")
                    End If
                Next

            End If
        End If
        Cursor.Current = Cursors.Default
        G_VientDe = "Fermer"
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub Fen_ListeDesObjetsCaches_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing through the title bar or by other means still runs the restore prompt;
        ' Button_Fermer_A_Click, the document handlers and the close button set G_VientDe
        ' beforehand to skip it.
        If G_VientDe <> "Fermer" Then
            Button_Fermer_A_Click(Nothing, Nothing)
        End If
        G_Fen_Generale_Ouverte = False
        ' Each AddHandler in Load is removed here so document and system variable events no longer
        ' reach a closed window.
        RemoveHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentActivated, AddressOf DocumentManager_DocumentActivated
        RemoveHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentToBeDeactivated, AddressOf DocumentManager_DocumentToBeDeactivated
        RemoveHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.SystemVariableChanged, AddressOf ChangeVariableSysteme
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub Fen_ListeDesObjetsCaches_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Flags the window as open and clears G_VientDe so that a later FormClosing knows the
        ' close routine has not yet run.
        G_Fen_Generale_Ouverte = True
        G_VientDe = ""
        ' Each handler added here must be removed in FormClosing so that events no longer reach a
        ' closed window.
        AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentActivated, AddressOf DocumentManager_DocumentActivated
        AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentToBeDeactivated, AddressOf DocumentManager_DocumentToBeDeactivated
        AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.SystemVariableChanged, AddressOf ChangeVariableSysteme
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub ChangeVariableSysteme(ByVal senderObj As Object, ByVal sysVarChEvtArgs As Autodesk.AutoCAD.ApplicationServices.SystemVariableChangedEventArgs)
        ' A layout switch changes CLAYOUT, and the list is fully rebuilt so that Col_Espace and
        ' the current-space check in CellClick use fresh data.
        If sysVarChEvtArgs.Name.Trim = "CLAYOUT" Then
            Button_ListeDesObjetsInvisibles_A_Click(Nothing, Nothing)
        End If
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub DocumentManager_DocumentActivated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
        ' When another drawing becomes active, the grid's handles no longer match the active
        ' document, so the entities are restored through the close routine and the window closes.
        Button_Fermer_A_Click(Nothing, Nothing)
        G_Fen_Generale_Ouverte = False
        G_VientDe = "Fermer"
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub DocumentManager_DocumentToBeDeactivated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
        ' Runs the same restore and close sequence just before the current drawing loses focus,
        ' while it is still the active document the handles belong to.
        Button_Fermer_A_Click(Nothing, Nothing)
        G_Fen_Generale_Ouverte = False
        G_VientDe = "Fermer"
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub Button_Rafraichir_A_Click(sender As Object, e As EventArgs) Handles Button_Rafraichir_A.Click
        ' Unlike the full listing, this refresh keeps existing rows with their flags and colours
        ' and appends only invisible entities whose handle is not in the grid yet.
        G_CTAB = CStr(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("CTAB"))

        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        '
        Dim acDocEditor As Editor = acDoc.Editor
        '
        Using acDocLock As DocumentLock = acDoc.LockDocument(), acTrans As Transaction = acDoc.TransactionManager.StartTransaction
            Dim aTypedVal(0) As TypedValue
            aTypedVal(0) = New TypedValue(DxfCode.Invisibility, 1)
            Dim SelFilter As New SelectionFilter(aTypedVal)
            Dim SelRes As PromptSelectionResult = acDocEditor.SelectAll(SelFilter)
            '
            If Not IsNothing(SelRes.Value) Then
                Dim i As Integer = 0
                ' Pour chaque ID trouvé
                For Each ID As ObjectId In SelRes.Value.GetObjectIds
                    Dim obj As Entity
                    obj = CType(ID.GetObject(OpenMode.ForRead), Entity)

                    ' Si objet pas déjà enregistré dans DataGridView
                    If RechercheCellule(obj.Handle.ToString()) = False Then
                        ' The new row is inserted at the current end of the grid, so i addresses
                        ' it directly.
                        i = DataGridView_Liste_A.RowCount
                        DataGridView_Liste_A.Rows.Insert(i)
                        '
                        ' Nom du calque
                        DataGridView_Liste_A.Rows(i).Cells("col_calque").Value = obj.Layer
                        '
                        ' CODE ID
                        DataGridView_Liste_A.Rows(i).Cells("col_ID").Value = obj.Handle.ToString()
                        '
                        ' Nom de l'objet
                        DataGridView_Liste_A.Rows(i).Cells("col_Objet").Value = ID.ObjectClass.DxfName
                        '
                        ' Nom de l'espace
                        DataGridView_Liste_A.Rows(i).Cells("col_Espace").Value = EspaceObjet(obj.Handle.ToString())
                    End If
                Next

                Label_NbreTotal_A.Text = DataGridView_Liste_A.Rows.Count.ToString

            End If
        End Using
    End Sub

    '-------------------------------------------------------------------------------------------
    Public Function RechercheCellule(ByVal CodeID As String) As Boolean
        ' Linear scan comparing each row's Col_ID text to the handle string; it returns True if
        ' any row matches and False for an empty grid.
        Dim retour As Boolean
        retour = False
        Dim MaLigne As DataGridViewRow
        For Each MaLigne In DataGridView_Liste_A.Rows
            If MaLigne.Cells("Col_ID").Value = CodeID Then
                retour = True
            End If
        Next
        ' Si l'objet n'est pas déjà inscrit dans le Data Grid View
        Return retour

    End Function

    '-------------------------------------------------------------------------------------------
    Private Sub Button_Apropos_A_Click(sender As Object, e As EventArgs) Handles Button_Apropos_A.Click
        ' Shows the about box through AutoCAD's ShowModalDialog, which parents the dialog to the
        ' AutoCAD window.
        Dim fenetre As New Fen_Apropos
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(fenetre)
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Button_CACHERSELECTION_A_Click(sender As Object, e As EventArgs) Handles Button_CACHERSELECTION_A.Click
        ' Hides every listed entity and clears all flags and colours; the "PASVOIR" action means
        ' hide and "NONFERMER" leaves each entity highlighted.
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        For i = 0 To DataGridView_Liste_A.RowCount - 1
            '
            ' Que est le objets cachés ?
            DataGridView_Liste_A.Rows(i).Cells("Col_FlagVoir").Value = False
            '
            DataGridView_Liste_A.Rows(i).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
            '
            ' Appel action
            ActionVisibleInvisible(DataGridView_Liste_A.Rows(i).Cells("Col_ID").Value, DataGridView_Liste_A.Rows(i).Cells("Col_Espace").Value, "PASVOIR", "NONFERMER")
        Next i
        Cursor.Current = Cursors.Default
    End Sub

End Class
