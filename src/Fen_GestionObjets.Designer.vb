<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fen_GestionObjets
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.DataGridView_Liste = New System.Windows.Forms.DataGridView()
        Me.Col_Voir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Col_PasVoir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Col_Selection = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col_Objet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Calque = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Espace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_FlagVoir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.Label_Titre_A = New System.Windows.Forms.Label()
        Me.Label_NbreSelection = New System.Windows.Forms.Label()
        Me.Label_NbreTotal = New System.Windows.Forms.Label()
        Me.Label_Separateur = New System.Windows.Forms.Label()
        Me.Button_ListeDesObjetsInvisibles = New System.Windows.Forms.Button()
        Me.Button_SelectionTOUT = New System.Windows.Forms.Button()
        Me.Button_SelectionAucun = New System.Windows.Forms.Button()
        Me.Button_ZoomPlus = New System.Windows.Forms.Button()
        Me.Button_ZoomMoins = New System.Windows.Forms.Button()
        Me.Label_Zoom = New System.Windows.Forms.Label()
        Me.TrackBar_FacteurDuZoom = New System.Windows.Forms.TrackBar()
        Me.ToolTip_InfoZoom = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar_FacteurDuZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_Liste
        '
        Me.DataGridView_Liste.AllowUserToAddRows = False
        Me.DataGridView_Liste.AllowUserToDeleteRows = False
        Me.DataGridView_Liste.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Liste.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Voir, Me.Col_PasVoir, Me.Col_Selection, Me.Col_Objet, Me.Col_Calque, Me.Col_Espace, Me.Col_ID, Me.Col_FlagVoir})
        Me.DataGridView_Liste.Location = New System.Drawing.Point(16, 34)
        Me.DataGridView_Liste.Name = "DataGridView_Liste"
        Me.DataGridView_Liste.RowHeadersVisible = False
        Me.DataGridView_Liste.Size = New System.Drawing.Size(430, 166)
        Me.DataGridView_Liste.TabIndex = 0
        '
        'Col_Voir
        '
        Me.Col_Voir.HeaderText = ""
        Me.Col_Voir.Name = "Col_Voir"
        Me.Col_Voir.Text = "Voir"
        Me.Col_Voir.UseColumnTextForButtonValue = True
        Me.Col_Voir.Width = 40
        '
        'Col_PasVoir
        '
        Me.Col_PasVoir.HeaderText = ""
        Me.Col_PasVoir.Name = "Col_PasVoir"
        Me.Col_PasVoir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col_PasVoir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col_PasVoir.Text = "Cacher"
        Me.Col_PasVoir.UseColumnTextForButtonValue = True
        Me.Col_PasVoir.Width = 60
        '
        'Col_Selection
        '
        Me.Col_Selection.HeaderText = "Sélec."
        Me.Col_Selection.Name = "Col_Selection"
        Me.Col_Selection.ReadOnly = True
        Me.Col_Selection.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col_Selection.Width = 50
        '
        'Col_Objet
        '
        Me.Col_Objet.HeaderText = "Objet"
        Me.Col_Objet.Name = "Col_Objet"
        Me.Col_Objet.ReadOnly = True
        '
        'Col_Calque
        '
        Me.Col_Calque.HeaderText = "Calque"
        Me.Col_Calque.Name = "Col_Calque"
        Me.Col_Calque.ReadOnly = True
        Me.Col_Calque.Width = 200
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
        '
        'Col_FlagVoir
        '
        Me.Col_FlagVoir.HeaderText = "FlagVoir"
        Me.Col_FlagVoir.Name = "Col_FlagVoir"
        Me.Col_FlagVoir.ReadOnly = True
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.Location = New System.Drawing.Point(233, 264)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(213, 23)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "Rendre visible les objets sélectionnés"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Annuler
        '
        Me.Button_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Annuler.Location = New System.Drawing.Point(14, 263)
        Me.Button_Annuler.Name = "Button_Annuler"
        Me.Button_Annuler.Size = New System.Drawing.Size(75, 23)
        Me.Button_Annuler.TabIndex = 2
        Me.Button_Annuler.Text = "Fermer"
        Me.Button_Annuler.UseVisualStyleBackColor = True
        '
        'Label_Titre_A
        '
        Me.Label_Titre_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Titre_A.Location = New System.Drawing.Point(12, 10)
        Me.Label_Titre_A.Name = "Label_Titre_A"
        Me.Label_Titre_A.Size = New System.Drawing.Size(219, 18)
        Me.Label_Titre_A.TabIndex = 3
        Me.Label_Titre_A.Text = "Liste des objets invisibles"
        '
        'Label_NbreSelection
        '
        Me.Label_NbreSelection.Location = New System.Drawing.Point(323, 12)
        Me.Label_NbreSelection.Name = "Label_NbreSelection"
        Me.Label_NbreSelection.Size = New System.Drawing.Size(50, 15)
        Me.Label_NbreSelection.TabIndex = 4
        Me.Label_NbreSelection.Text = "0"
        Me.Label_NbreSelection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_NbreTotal
        '
        Me.Label_NbreTotal.Location = New System.Drawing.Point(387, 12)
        Me.Label_NbreTotal.Name = "Label_NbreTotal"
        Me.Label_NbreTotal.Size = New System.Drawing.Size(50, 15)
        Me.Label_NbreTotal.TabIndex = 5
        Me.Label_NbreTotal.Text = "0"
        Me.Label_NbreTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Separateur
        '
        Me.Label_Separateur.Location = New System.Drawing.Point(371, 11)
        Me.Label_Separateur.Name = "Label_Separateur"
        Me.Label_Separateur.Size = New System.Drawing.Size(16, 18)
        Me.Label_Separateur.TabIndex = 6
        Me.Label_Separateur.Text = "/"
        Me.Label_Separateur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_ListeDesObjetsInvisibles
        '
        Me.Button_ListeDesObjetsInvisibles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ListeDesObjetsInvisibles.Location = New System.Drawing.Point(107, 262)
        Me.Button_ListeDesObjetsInvisibles.Name = "Button_ListeDesObjetsInvisibles"
        Me.Button_ListeDesObjetsInvisibles.Size = New System.Drawing.Size(94, 24)
        Me.Button_ListeDesObjetsInvisibles.TabIndex = 7
        Me.Button_ListeDesObjetsInvisibles.Text = "Liste"
        Me.Button_ListeDesObjetsInvisibles.UseVisualStyleBackColor = True
        '
        'Button_SelectionTOUT
        '
        Me.Button_SelectionTOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_SelectionTOUT.Location = New System.Drawing.Point(14, 206)
        Me.Button_SelectionTOUT.Name = "Button_SelectionTOUT"
        Me.Button_SelectionTOUT.Size = New System.Drawing.Size(119, 23)
        Me.Button_SelectionTOUT.TabIndex = 8
        Me.Button_SelectionTOUT.Text = "Sélection TOUT"
        Me.Button_SelectionTOUT.UseVisualStyleBackColor = True
        '
        'Button_SelectionAucun
        '
        Me.Button_SelectionAucun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_SelectionAucun.Location = New System.Drawing.Point(14, 233)
        Me.Button_SelectionAucun.Name = "Button_SelectionAucun"
        Me.Button_SelectionAucun.Size = New System.Drawing.Size(119, 23)
        Me.Button_SelectionAucun.TabIndex = 9
        Me.Button_SelectionAucun.Text = "Sélection AUCUN"
        Me.Button_SelectionAucun.UseVisualStyleBackColor = True
        '
        'Button_ZoomPlus
        '
        Me.Button_ZoomPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZoomPlus.Location = New System.Drawing.Point(420, 219)
        Me.Button_ZoomPlus.Name = "Button_ZoomPlus"
        Me.Button_ZoomPlus.Size = New System.Drawing.Size(24, 26)
        Me.Button_ZoomPlus.TabIndex = 26
        Me.Button_ZoomPlus.Text = "+"
        Me.ToolTip_InfoZoom.SetToolTip(Me.Button_ZoomPlus, "Zoom plus")
        Me.Button_ZoomPlus.UseVisualStyleBackColor = True
        '
        'Button_ZoomMoins
        '
        Me.Button_ZoomMoins.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZoomMoins.Location = New System.Drawing.Point(298, 217)
        Me.Button_ZoomMoins.Name = "Button_ZoomMoins"
        Me.Button_ZoomMoins.Size = New System.Drawing.Size(24, 26)
        Me.Button_ZoomMoins.TabIndex = 25
        Me.Button_ZoomMoins.Text = "-"
        Me.ToolTip_InfoZoom.SetToolTip(Me.Button_ZoomMoins, "Zoom moins")
        Me.Button_ZoomMoins.UseVisualStyleBackColor = True
        '
        'Label_Zoom
        '
        Me.Label_Zoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Zoom.Location = New System.Drawing.Point(201, 222)
        Me.Label_Zoom.Name = "Label_Zoom"
        Me.Label_Zoom.Size = New System.Drawing.Size(100, 18)
        Me.Label_Zoom.TabIndex = 24
        Me.Label_Zoom.Text = "Facteur du zoom :"
        '
        'TrackBar_FacteurDuZoom
        '
        Me.TrackBar_FacteurDuZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar_FacteurDuZoom.LargeChange = 1
        Me.TrackBar_FacteurDuZoom.Location = New System.Drawing.Point(319, 212)
        Me.TrackBar_FacteurDuZoom.Maximum = 100
        Me.TrackBar_FacteurDuZoom.Minimum = 1
        Me.TrackBar_FacteurDuZoom.Name = "TrackBar_FacteurDuZoom"
        Me.TrackBar_FacteurDuZoom.Size = New System.Drawing.Size(105, 45)
        Me.TrackBar_FacteurDuZoom.TabIndex = 23
        Me.TrackBar_FacteurDuZoom.TickFrequency = 10
        Me.TrackBar_FacteurDuZoom.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBar_FacteurDuZoom.Value = 50
        '
        'ToolTip_InfoZoom
        '
        '
        'Fen_GestionObjets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button_ZoomPlus)
        Me.Controls.Add(Me.Button_ZoomMoins)
        Me.Controls.Add(Me.Label_Zoom)
        Me.Controls.Add(Me.TrackBar_FacteurDuZoom)
        Me.Controls.Add(Me.Button_SelectionAucun)
        Me.Controls.Add(Me.Button_SelectionTOUT)
        Me.Controls.Add(Me.Button_ListeDesObjetsInvisibles)
        Me.Controls.Add(Me.Label_Separateur)
        Me.Controls.Add(Me.Label_NbreTotal)
        Me.Controls.Add(Me.Label_NbreSelection)
        Me.Controls.Add(Me.Label_Titre_A)
        Me.Controls.Add(Me.Button_Annuler)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.DataGridView_Liste)
        Me.MinimumSize = New System.Drawing.Size(462, 290)
        Me.Name = "Fen_GestionObjets"
        Me.Size = New System.Drawing.Size(462, 290)
        CType(Me.DataGridView_Liste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar_FacteurDuZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView_Liste As DataGridView
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Annuler As Button
    Friend WithEvents Label_Titre_A As Label
    Friend WithEvents Label_NbreSelection As Label
    Friend WithEvents Label_NbreTotal As Label
    Friend WithEvents Label_Separateur As Label
    Friend WithEvents Button_ListeDesObjetsInvisibles As Button
    Friend WithEvents Button_SelectionTOUT As Button
    Friend WithEvents Button_SelectionAucun As Button
    Friend WithEvents Button_ZoomPlus As Button
    Friend WithEvents Button_ZoomMoins As Button
    Friend WithEvents Label_Zoom As Label
    Friend WithEvents TrackBar_FacteurDuZoom As TrackBar
    Friend WithEvents ToolTip_InfoZoom As ToolTip
    Friend WithEvents Col_Voir As DataGridViewButtonColumn
    Friend WithEvents Col_PasVoir As DataGridViewButtonColumn
    Friend WithEvents Col_Selection As DataGridViewCheckBoxColumn
    Friend WithEvents Col_Objet As DataGridViewTextBoxColumn
    Friend WithEvents Col_Calque As DataGridViewTextBoxColumn
    Friend WithEvents Col_Espace As DataGridViewTextBoxColumn
    Friend WithEvents Col_ID As DataGridViewTextBoxColumn
    Friend WithEvents Col_FlagVoir As DataGridViewCheckBoxColumn
End Class
