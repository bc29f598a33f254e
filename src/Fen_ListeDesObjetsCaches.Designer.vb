<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fen_ListeDesObjetsCaches
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip_InfoZoom = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_ZoomPlus_A = New System.Windows.Forms.Button()
        Me.Button_ZoomMoins_A = New System.Windows.Forms.Button()
        Me.Label_Zoom_A = New System.Windows.Forms.Label()
        Me.TrackBar_FacteurDuZoom_A = New System.Windows.Forms.TrackBar()
        Me.Button_SelectionAucun_A = New System.Windows.Forms.Button()
        Me.Button_SelectionTOUT_A = New System.Windows.Forms.Button()
        Me.Button_ListeDesObjetsInvisibles_A = New System.Windows.Forms.Button()
        Me.Label_Separateur_A = New System.Windows.Forms.Label()
        Me.Label_NbreTotal_A = New System.Windows.Forms.Label()
        Me.Label_NbreSelection_A = New System.Windows.Forms.Label()
        Me.Button_VoirSelection_A = New System.Windows.Forms.Button()
        Me.Button_Fermer_A = New System.Windows.Forms.Button()
        Me.DataGridView_Liste_A = New System.Windows.Forms.DataGridView()
        Me.Col_Voir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Col_PasVoir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Col_Selection = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col_Objet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Calque = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Espace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_FlagVoir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Button_Apropos_A = New System.Windows.Forms.Button()
        Me.Button_Rafraichir_A = New System.Windows.Forms.Button()
        Me.Label_FacteurZoom_A = New System.Windows.Forms.Label()
        Me.Button_CACHERSELECTION_A = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.TrackBar_FacteurDuZoom_A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_Liste_A, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_ZoomPlus_A
        '
        Me.Button_ZoomPlus_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZoomPlus_A.Location = New System.Drawing.Point(276, 275)
        Me.Button_ZoomPlus_A.Name = "Button_ZoomPlus_A"
        Me.Button_ZoomPlus_A.Size = New System.Drawing.Size(24, 26)
        Me.Button_ZoomPlus_A.TabIndex = 40
        Me.Button_ZoomPlus_A.Text = "+"
        Me.ToolTip_InfoZoom.SetToolTip(Me.Button_ZoomPlus_A, "Zoom plus")
        Me.Button_ZoomPlus_A.UseVisualStyleBackColor = True
        '
        'Button_ZoomMoins_A
        '
        Me.Button_ZoomMoins_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZoomMoins_A.Location = New System.Drawing.Point(154, 273)
        Me.Button_ZoomMoins_A.Name = "Button_ZoomMoins_A"
        Me.Button_ZoomMoins_A.Size = New System.Drawing.Size(24, 26)
        Me.Button_ZoomMoins_A.TabIndex = 39
        Me.Button_ZoomMoins_A.Text = "-"
        Me.ToolTip_InfoZoom.SetToolTip(Me.Button_ZoomMoins_A, "Zoom moins")
        Me.Button_ZoomMoins_A.UseVisualStyleBackColor = True
        '
        'Label_Zoom_A
        '
        Me.Label_Zoom_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Zoom_A.Location = New System.Drawing.Point(155, 248)
        Me.Label_Zoom_A.Name = "Label_Zoom_A"
        Me.Label_Zoom_A.Size = New System.Drawing.Size(103, 18)
        Me.Label_Zoom_A.TabIndex = 38
        Me.Label_Zoom_A.Text = "Facteur du zoom :"
        '
        'TrackBar_FacteurDuZoom_A
        '
        Me.TrackBar_FacteurDuZoom_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar_FacteurDuZoom_A.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar_FacteurDuZoom_A.LargeChange = 1
        Me.TrackBar_FacteurDuZoom_A.Location = New System.Drawing.Point(175, 268)
        Me.TrackBar_FacteurDuZoom_A.Maximum = 100
        Me.TrackBar_FacteurDuZoom_A.Minimum = 1
        Me.TrackBar_FacteurDuZoom_A.Name = "TrackBar_FacteurDuZoom_A"
        Me.TrackBar_FacteurDuZoom_A.Size = New System.Drawing.Size(105, 45)
        Me.TrackBar_FacteurDuZoom_A.TabIndex = 37
        Me.TrackBar_FacteurDuZoom_A.TickFrequency = 10
        Me.TrackBar_FacteurDuZoom_A.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBar_FacteurDuZoom_A.Value = 50
        '
        'Button_SelectionAucun_A
        '
        Me.Button_SelectionAucun_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_SelectionAucun_A.Location = New System.Drawing.Point(152, 176)
        Me.Button_SelectionAucun_A.Name = "Button_SelectionAucun_A"
        Me.Button_SelectionAucun_A.Size = New System.Drawing.Size(121, 23)
        Me.Button_SelectionAucun_A.TabIndex = 36
        Me.Button_SelectionAucun_A.Text = "Sélection AUCUN"
        Me.Button_SelectionAucun_A.UseVisualStyleBackColor = True
        Me.Button_SelectionAucun_A.Visible = False
        '
        'Button_SelectionTOUT_A
        '
        Me.Button_SelectionTOUT_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_SelectionTOUT_A.Location = New System.Drawing.Point(25, 176)
        Me.Button_SelectionTOUT_A.Name = "Button_SelectionTOUT_A"
        Me.Button_SelectionTOUT_A.Size = New System.Drawing.Size(121, 23)
        Me.Button_SelectionTOUT_A.TabIndex = 35
        Me.Button_SelectionTOUT_A.Text = "Sélection TOUT"
        Me.Button_SelectionTOUT_A.UseVisualStyleBackColor = True
        Me.Button_SelectionTOUT_A.Visible = False
        '
        'Button_ListeDesObjetsInvisibles_A
        '
        Me.Button_ListeDesObjetsInvisibles_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ListeDesObjetsInvisibles_A.Location = New System.Drawing.Point(64, 146)
        Me.Button_ListeDesObjetsInvisibles_A.Name = "Button_ListeDesObjetsInvisibles_A"
        Me.Button_ListeDesObjetsInvisibles_A.Size = New System.Drawing.Size(94, 24)
        Me.Button_ListeDesObjetsInvisibles_A.TabIndex = 34
        Me.Button_ListeDesObjetsInvisibles_A.Text = "Liste"
        Me.Button_ListeDesObjetsInvisibles_A.UseVisualStyleBackColor = True
        Me.Button_ListeDesObjetsInvisibles_A.Visible = False
        '
        'Label_Separateur_A
        '
        Me.Label_Separateur_A.Location = New System.Drawing.Point(469, 241)
        Me.Label_Separateur_A.Name = "Label_Separateur_A"
        Me.Label_Separateur_A.Size = New System.Drawing.Size(16, 18)
        Me.Label_Separateur_A.TabIndex = 33
        Me.Label_Separateur_A.Text = "/"
        Me.Label_Separateur_A.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Separateur_A.Visible = False
        '
        'Label_NbreTotal_A
        '
        Me.Label_NbreTotal_A.Location = New System.Drawing.Point(485, 242)
        Me.Label_NbreTotal_A.Name = "Label_NbreTotal_A"
        Me.Label_NbreTotal_A.Size = New System.Drawing.Size(42, 15)
        Me.Label_NbreTotal_A.TabIndex = 32
        Me.Label_NbreTotal_A.Text = "0"
        Me.Label_NbreTotal_A.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_NbreSelection_A
        '
        Me.Label_NbreSelection_A.Location = New System.Drawing.Point(423, 242)
        Me.Label_NbreSelection_A.Name = "Label_NbreSelection_A"
        Me.Label_NbreSelection_A.Size = New System.Drawing.Size(48, 15)
        Me.Label_NbreSelection_A.TabIndex = 31
        Me.Label_NbreSelection_A.Text = "0"
        Me.Label_NbreSelection_A.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_NbreSelection_A.Visible = False
        '
        'Button_VoirSelection_A
        '
        Me.Button_VoirSelection_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_VoirSelection_A.Location = New System.Drawing.Point(12, 260)
        Me.Button_VoirSelection_A.Name = "Button_VoirSelection_A"
        Me.Button_VoirSelection_A.Size = New System.Drawing.Size(63, 52)
        Me.Button_VoirSelection_A.TabIndex = 28
        Me.Button_VoirSelection_A.Text = "TOUT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "VOIR"
        Me.Button_VoirSelection_A.UseVisualStyleBackColor = True
        '
        'Button_Fermer_A
        '
        Me.Button_Fermer_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Fermer_A.Location = New System.Drawing.Point(420, 267)
        Me.Button_Fermer_A.Name = "Button_Fermer_A"
        Me.Button_Fermer_A.Size = New System.Drawing.Size(107, 47)
        Me.Button_Fermer_A.TabIndex = 29
        Me.Button_Fermer_A.Text = "Fermer la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FENETRE"
        Me.Button_Fermer_A.UseVisualStyleBackColor = True
        '
        'DataGridView_Liste_A
        '
        Me.DataGridView_Liste_A.AllowUserToAddRows = False
        Me.DataGridView_Liste_A.AllowUserToDeleteRows = False
        Me.DataGridView_Liste_A.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Liste_A.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Voir, Me.Col_PasVoir, Me.Col_Selection, Me.Col_Objet, Me.Col_Calque, Me.Col_Espace, Me.Col_ID, Me.Col_FlagVoir})
        Me.DataGridView_Liste_A.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView_Liste_A.Name = "DataGridView_Liste_A"
        Me.DataGridView_Liste_A.RowHeadersVisible = False
        Me.DataGridView_Liste_A.Size = New System.Drawing.Size(515, 226)
        Me.DataGridView_Liste_A.TabIndex = 27
        '
        'Col_Voir
        '
        Me.Col_Voir.HeaderText = ""
        Me.Col_Voir.Name = "Col_Voir"
        Me.Col_Voir.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_Voir.Text = "Voir"
        Me.Col_Voir.UseColumnTextForButtonValue = True
        Me.Col_Voir.Width = 35
        '
        'Col_PasVoir
        '
        Me.Col_PasVoir.HeaderText = ""
        Me.Col_PasVoir.Name = "Col_PasVoir"
        Me.Col_PasVoir.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_PasVoir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col_PasVoir.Text = "Cacher"
        Me.Col_PasVoir.UseColumnTextForButtonValue = True
        Me.Col_PasVoir.Width = 55
        '
        'Col_Selection
        '
        Me.Col_Selection.HeaderText = "Sélec."
        Me.Col_Selection.Name = "Col_Selection"
        Me.Col_Selection.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_Selection.Visible = False
        Me.Col_Selection.Width = 50
        '
        'Col_Objet
        '
        Me.Col_Objet.HeaderText = "Objet"
        Me.Col_Objet.Name = "Col_Objet"
        Me.Col_Objet.ReadOnly = True
        Me.Col_Objet.Width = 120
        '
        'Col_Calque
        '
        Me.Col_Calque.HeaderText = "Calque"
        Me.Col_Calque.Name = "Col_Calque"
        Me.Col_Calque.ReadOnly = True
        Me.Col_Calque.Width = 250
        '
        'Col_Espace
        '
        Me.Col_Espace.HeaderText = "Espace"
        Me.Col_Espace.Name = "Col_Espace"
        Me.Col_Espace.ReadOnly = True
        '
        'Col_ID
        '
        Me.Col_ID.HeaderText = "ID"
        Me.Col_ID.Name = "Col_ID"
        Me.Col_ID.ReadOnly = True
        Me.Col_ID.Visible = False
        '
        'Col_FlagVoir
        '
        Me.Col_FlagVoir.HeaderText = "FlagVoir"
        Me.Col_FlagVoir.Name = "Col_FlagVoir"
        Me.Col_FlagVoir.ReadOnly = True
        Me.Col_FlagVoir.Visible = False
        '
        'Button_Apropos_A
        '
        Me.Button_Apropos_A.Location = New System.Drawing.Point(311, 289)
        Me.Button_Apropos_A.Name = "Button_Apropos_A"
        Me.Button_Apropos_A.Size = New System.Drawing.Size(106, 24)
        Me.Button_Apropos_A.TabIndex = 41
        Me.Button_Apropos_A.Text = "A propos ..."
        Me.Button_Apropos_A.UseVisualStyleBackColor = True
        '
        'Button_Rafraichir_A
        '
        Me.Button_Rafraichir_A.Location = New System.Drawing.Point(311, 260)
        Me.Button_Rafraichir_A.Name = "Button_Rafraichir_A"
        Me.Button_Rafraichir_A.Size = New System.Drawing.Size(106, 23)
        Me.Button_Rafraichir_A.TabIndex = 42
        Me.Button_Rafraichir_A.Text = "Rafraichir la liste"
        Me.Button_Rafraichir_A.UseVisualStyleBackColor = True
        '
        'Label_FacteurZoom_A
        '
        Me.Label_FacteurZoom_A.AutoSize = True
        Me.Label_FacteurZoom_A.Location = New System.Drawing.Point(259, 247)
        Me.Label_FacteurZoom_A.Name = "Label_FacteurZoom_A"
        Me.Label_FacteurZoom_A.Size = New System.Drawing.Size(19, 13)
        Me.Label_FacteurZoom_A.TabIndex = 43
        Me.Label_FacteurZoom_A.Text = "50"
        Me.Label_FacteurZoom_A.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_CACHERSELECTION_A
        '
        Me.Button_CACHERSELECTION_A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_CACHERSELECTION_A.Location = New System.Drawing.Point(81, 260)
        Me.Button_CACHERSELECTION_A.Name = "Button_CACHERSELECTION_A"
        Me.Button_CACHERSELECTION_A.Size = New System.Drawing.Size(63, 52)
        Me.Button_CACHERSELECTION_A.TabIndex = 44
        Me.Button_CACHERSELECTION_A.Text = "TOUT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CACHER"
        Me.Button_CACHERSELECTION_A.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(144, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 18)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "(Uniquement sur bouton Voir)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Fen_ListeDesObjetsCaches
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 328)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_CACHERSELECTION_A)
        Me.Controls.Add(Me.Label_FacteurZoom_A)
        Me.Controls.Add(Me.Button_Rafraichir_A)
        Me.Controls.Add(Me.Button_Apropos_A)
        Me.Controls.Add(Me.Button_ZoomPlus_A)
        Me.Controls.Add(Me.Button_ZoomMoins_A)
        Me.Controls.Add(Me.Label_Zoom_A)
        Me.Controls.Add(Me.TrackBar_FacteurDuZoom_A)
        Me.Controls.Add(Me.Button_SelectionAucun_A)
        Me.Controls.Add(Me.Button_SelectionTOUT_A)
        Me.Controls.Add(Me.Button_ListeDesObjetsInvisibles_A)
        Me.Controls.Add(Me.Label_Separateur_A)
        Me.Controls.Add(Me.Label_NbreTotal_A)
        Me.Controls.Add(Me.Label_NbreSelection_A)
        Me.Controls.Add(Me.Button_VoirSelection_A)
        Me.Controls.Add(Me.Button_Fermer_A)
        Me.Controls.Add(Me.DataGridView_Liste_A)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Fen_ListeDesObjetsCaches"
        Me.Text = "Liste des objets cachés"
        CType(Me.TrackBar_FacteurDuZoom_A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_Liste_A, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip_InfoZoom As ToolTip
    Friend WithEvents Button_ZoomPlus_A As Button
    Friend WithEvents Button_ZoomMoins_A As Button
    Friend WithEvents Label_Zoom_A As Label
    Friend WithEvents TrackBar_FacteurDuZoom_A As TrackBar
    Friend WithEvents Button_SelectionAucun_A As Button
    Friend WithEvents Button_SelectionTOUT_A As Button
    Friend WithEvents Button_ListeDesObjetsInvisibles_A As Button
    Friend WithEvents Label_Separateur_A As Label
    Friend WithEvents Label_NbreTotal_A As Label
    Friend WithEvents Label_NbreSelection_A As Label
    Friend WithEvents Button_VoirSelection_A As Button
    Friend WithEvents Button_Fermer_A As Button
    Friend WithEvents DataGridView_Liste_A As DataGridView
    Friend WithEvents Button_Apropos_A As Button
    Friend WithEvents Button_Rafraichir_A As Button
    Friend WithEvents Label_FacteurZoom_A As Label
    Friend WithEvents Button_CACHERSELECTION_A As Button
    Friend WithEvents Col_Voir As DataGridViewButtonColumn
    Friend WithEvents Col_PasVoir As DataGridViewButtonColumn
    Friend WithEvents Col_Selection As DataGridViewCheckBoxColumn
    Friend WithEvents Col_Objet As DataGridViewTextBoxColumn
    Friend WithEvents Col_Calque As DataGridViewTextBoxColumn
    Friend WithEvents Col_Espace As DataGridViewTextBoxColumn
    Friend WithEvents Col_ID As DataGridViewTextBoxColumn
    Friend WithEvents Col_FlagVoir As DataGridViewCheckBoxColumn
    Friend WithEvents Label1 As Label
End Class
