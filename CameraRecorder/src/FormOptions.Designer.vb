<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOptions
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
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.gbEnregistrementImages = New Syvivex.Controles.GroupBox()
        Me.lblApresDetectionUnite = New System.Windows.Forms.Label()
        Me.lblAvantDetection = New System.Windows.Forms.Label()
        Me.numApresDetection = New System.Windows.Forms.NumericUpDown()
        Me.numAvantDetection = New System.Windows.Forms.NumericUpDown()
        Me.lblApresDetection = New System.Windows.Forms.Label()
        Me.lblAvantDetectionUnite = New System.Windows.Forms.Label()
        Me.gbCameraDecodeur = New Syvivex.Controles.GroupBox()
        Me.numEnregistrementTranspondeurManque = New System.Windows.Forms.NumericUpDown()
        Me.numEnregistrementPhotoCelulleManque = New System.Windows.Forms.NumericUpDown()
        Me.lblEnregistrementTranspondeurManqueUnite = New System.Windows.Forms.Label()
        Me.lblEnregistrementPhotoCelulleManqueUnite = New System.Windows.Forms.Label()
        Me.chkEnregistrementTranspondeurManque = New System.Windows.Forms.CheckBox()
        Me.chkEnregistrementPhotoCelulleManque = New System.Windows.Forms.CheckBox()
        Me.chkEnregistrementDifferencesTranspondeurManque = New System.Windows.Forms.CheckBox()
        Me.chkEnregistrementTranspondeur = New System.Windows.Forms.CheckBox()
        Me.chkEnregistrementPhotoCellule = New System.Windows.Forms.CheckBox()
        Me.dgvDifferencesTranspondeurManque = New System.Windows.Forms.DataGridView()
        Me.cCanal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDifference = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbDetectionMouvements = New Syvivex.Controles.GroupBox()
        Me.lblNiveauMouvement = New System.Windows.Forms.Label()
        Me.numDifferencePixel = New System.Windows.Forms.NumericUpDown()
        Me.numNiveauMouvement = New System.Windows.Forms.NumericUpDown()
        Me.lblDifferencePixel = New System.Windows.Forms.Label()
        Me.lblNiveauMouvementUnite = New System.Windows.Forms.Label()
        Me.gbEnregistrementImages.SuspendLayout()
        CType(Me.numApresDetection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAvantDetection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCameraDecodeur.SuspendLayout()
        CType(Me.numEnregistrementTranspondeurManque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEnregistrementPhotoCelulleManque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDifferencesTranspondeurManque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDetectionMouvements.SuspendLayout()
        CType(Me.numDifferencePixel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNiveauMouvement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btAnnuler.Location = New System.Drawing.Point(329, 476)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btAnnuler.TabIndex = 4
        Me.btAnnuler.Text = "btAnnuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.BackColor = System.Drawing.SystemColors.Control
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(248, 476)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 3
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'gbEnregistrementImages
        '
        Me.gbEnregistrementImages.BackColor = System.Drawing.Color.Transparent
        Me.gbEnregistrementImages.Controls.Add(Me.lblApresDetectionUnite)
        Me.gbEnregistrementImages.Controls.Add(Me.lblAvantDetection)
        Me.gbEnregistrementImages.Controls.Add(Me.numApresDetection)
        Me.gbEnregistrementImages.Controls.Add(Me.numAvantDetection)
        Me.gbEnregistrementImages.Controls.Add(Me.lblApresDetection)
        Me.gbEnregistrementImages.Controls.Add(Me.lblAvantDetectionUnite)
        Me.gbEnregistrementImages.DoubleBuffered = False
        Me.gbEnregistrementImages.Image = My.Resources.Resources.Memoire24x24
        Me.gbEnregistrementImages.Location = New System.Drawing.Point(12, 373)
        Me.gbEnregistrementImages.Name = "gbEnregistrementImages"
        Me.gbEnregistrementImages.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbEnregistrementImages.Size = New System.Drawing.Size(392, 87)
        Me.gbEnregistrementImages.TabIndex = 2
        Me.gbEnregistrementImages.Text = "gbEnregistrementImages"
        Me.gbEnregistrementImages.TextColor = System.Drawing.Color.Black
        Me.gbEnregistrementImages.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEnregistrementImages.UtiliserGDI = True
        '
        'lblApresDetectionUnite
        '
        Me.lblApresDetectionUnite.AutoSize = True
        Me.lblApresDetectionUnite.Location = New System.Drawing.Point(263, 55)
        Me.lblApresDetectionUnite.Name = "lblApresDetectionUnite"
        Me.lblApresDetectionUnite.Size = New System.Drawing.Size(20, 13)
        Me.lblApresDetectionUnite.TabIndex = 33
        Me.lblApresDetectionUnite.Text = "ms"
        '
        'lblAvantDetection
        '
        Me.lblAvantDetection.Location = New System.Drawing.Point(24, 23)
        Me.lblAvantDetection.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAvantDetection.Name = "lblAvantDetection"
        Me.lblAvantDetection.Size = New System.Drawing.Size(150, 26)
        Me.lblAvantDetection.TabIndex = 23
        Me.lblAvantDetection.Text = "lblAvantDetection"
        '
        'numApresDetection
        '
        Me.numApresDetection.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numApresDetection.Location = New System.Drawing.Point(180, 53)
        Me.numApresDetection.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numApresDetection.Name = "numApresDetection"
        Me.numApresDetection.Size = New System.Drawing.Size(77, 20)
        Me.numApresDetection.TabIndex = 1
        Me.numApresDetection.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numAvantDetection
        '
        Me.numAvantDetection.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numAvantDetection.Location = New System.Drawing.Point(180, 21)
        Me.numAvantDetection.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numAvantDetection.Name = "numAvantDetection"
        Me.numAvantDetection.Size = New System.Drawing.Size(77, 20)
        Me.numAvantDetection.TabIndex = 0
        Me.numAvantDetection.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblApresDetection
        '
        Me.lblApresDetection.Location = New System.Drawing.Point(24, 55)
        Me.lblApresDetection.Margin = New System.Windows.Forms.Padding(3)
        Me.lblApresDetection.Name = "lblApresDetection"
        Me.lblApresDetection.Size = New System.Drawing.Size(150, 26)
        Me.lblApresDetection.TabIndex = 31
        Me.lblApresDetection.Text = "lblApresDetection"
        '
        'lblAvantDetectionUnite
        '
        Me.lblAvantDetectionUnite.AutoSize = True
        Me.lblAvantDetectionUnite.Location = New System.Drawing.Point(263, 23)
        Me.lblAvantDetectionUnite.Name = "lblAvantDetectionUnite"
        Me.lblAvantDetectionUnite.Size = New System.Drawing.Size(20, 13)
        Me.lblAvantDetectionUnite.TabIndex = 30
        Me.lblAvantDetectionUnite.Text = "ms"
        '
        'gbCameraDecodeur
        '
        Me.gbCameraDecodeur.BackColor = System.Drawing.Color.Transparent
        Me.gbCameraDecodeur.Controls.Add(Me.numEnregistrementTranspondeurManque)
        Me.gbCameraDecodeur.Controls.Add(Me.numEnregistrementPhotoCelulleManque)
        Me.gbCameraDecodeur.Controls.Add(Me.lblEnregistrementTranspondeurManqueUnite)
        Me.gbCameraDecodeur.Controls.Add(Me.lblEnregistrementPhotoCelulleManqueUnite)
        Me.gbCameraDecodeur.Controls.Add(Me.chkEnregistrementTranspondeurManque)
        Me.gbCameraDecodeur.Controls.Add(Me.chkEnregistrementPhotoCelulleManque)
        Me.gbCameraDecodeur.Controls.Add(Me.chkEnregistrementDifferencesTranspondeurManque)
        Me.gbCameraDecodeur.Controls.Add(Me.chkEnregistrementTranspondeur)
        Me.gbCameraDecodeur.Controls.Add(Me.chkEnregistrementPhotoCellule)
        Me.gbCameraDecodeur.Controls.Add(Me.dgvDifferencesTranspondeurManque)
        Me.gbCameraDecodeur.DoubleBuffered = False
        Me.gbCameraDecodeur.Image = My.Resources.Resources.CameraEnregistrer24x24
        Me.gbCameraDecodeur.Location = New System.Drawing.Point(12, 12)
        Me.gbCameraDecodeur.Name = "gbCameraDecodeur"
        Me.gbCameraDecodeur.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbCameraDecodeur.Size = New System.Drawing.Size(391, 262)
        Me.gbCameraDecodeur.TabIndex = 0
        Me.gbCameraDecodeur.Text = "gbCameraDecodeur"
        Me.gbCameraDecodeur.TextColor = System.Drawing.Color.Black
        Me.gbCameraDecodeur.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCameraDecodeur.UtiliserGDI = True
        '
        'numEnregistrementTranspondeurManque
        '
        Me.numEnregistrementTranspondeurManque.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numEnregistrementTranspondeurManque.Location = New System.Drawing.Point(275, 105)
        Me.numEnregistrementTranspondeurManque.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numEnregistrementTranspondeurManque.Name = "numEnregistrementTranspondeurManque"
        Me.numEnregistrementTranspondeurManque.Size = New System.Drawing.Size(77, 20)
        Me.numEnregistrementTranspondeurManque.TabIndex = 5
        Me.numEnregistrementTranspondeurManque.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numEnregistrementPhotoCelulleManque
        '
        Me.numEnregistrementPhotoCelulleManque.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numEnregistrementPhotoCelulleManque.Location = New System.Drawing.Point(275, 46)
        Me.numEnregistrementPhotoCelulleManque.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numEnregistrementPhotoCelulleManque.Name = "numEnregistrementPhotoCelulleManque"
        Me.numEnregistrementPhotoCelulleManque.Size = New System.Drawing.Size(77, 20)
        Me.numEnregistrementPhotoCelulleManque.TabIndex = 2
        Me.numEnregistrementPhotoCelulleManque.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblEnregistrementTranspondeurManqueUnite
        '
        Me.lblEnregistrementTranspondeurManqueUnite.AutoSize = True
        Me.lblEnregistrementTranspondeurManqueUnite.Location = New System.Drawing.Point(358, 107)
        Me.lblEnregistrementTranspondeurManqueUnite.Name = "lblEnregistrementTranspondeurManqueUnite"
        Me.lblEnregistrementTranspondeurManqueUnite.Size = New System.Drawing.Size(20, 13)
        Me.lblEnregistrementTranspondeurManqueUnite.TabIndex = 34
        Me.lblEnregistrementTranspondeurManqueUnite.Text = "ms"
        '
        'lblEnregistrementPhotoCelulleManqueUnite
        '
        Me.lblEnregistrementPhotoCelulleManqueUnite.AutoSize = True
        Me.lblEnregistrementPhotoCelulleManqueUnite.Location = New System.Drawing.Point(358, 48)
        Me.lblEnregistrementPhotoCelulleManqueUnite.Name = "lblEnregistrementPhotoCelulleManqueUnite"
        Me.lblEnregistrementPhotoCelulleManqueUnite.Size = New System.Drawing.Size(20, 13)
        Me.lblEnregistrementPhotoCelulleManqueUnite.TabIndex = 34
        Me.lblEnregistrementPhotoCelulleManqueUnite.Text = "ms"
        '
        'chkEnregistrementTranspondeurManque
        '
        Me.chkEnregistrementTranspondeurManque.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkEnregistrementTranspondeurManque.Checked = True
        Me.chkEnregistrementTranspondeurManque.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnregistrementTranspondeurManque.Location = New System.Drawing.Point(24, 105)
        Me.chkEnregistrementTranspondeurManque.Name = "chkEnregistrementTranspondeurManque"
        Me.chkEnregistrementTranspondeurManque.Size = New System.Drawing.Size(245, 30)
        Me.chkEnregistrementTranspondeurManque.TabIndex = 4
        Me.chkEnregistrementTranspondeurManque.Text = "chkEnregistrementTranspondeurManque"
        Me.chkEnregistrementTranspondeurManque.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkEnregistrementTranspondeurManque.UseVisualStyleBackColor = True
        '
        'chkEnregistrementPhotoCelulleManque
        '
        Me.chkEnregistrementPhotoCelulleManque.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkEnregistrementPhotoCelulleManque.Checked = True
        Me.chkEnregistrementPhotoCelulleManque.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnregistrementPhotoCelulleManque.Location = New System.Drawing.Point(24, 46)
        Me.chkEnregistrementPhotoCelulleManque.Name = "chkEnregistrementPhotoCelulleManque"
        Me.chkEnregistrementPhotoCelulleManque.Size = New System.Drawing.Size(245, 30)
        Me.chkEnregistrementPhotoCelulleManque.TabIndex = 1
        Me.chkEnregistrementPhotoCelulleManque.Text = "chkEnregistrementPhotoCelulleManque"
        Me.chkEnregistrementPhotoCelulleManque.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkEnregistrementPhotoCelulleManque.UseVisualStyleBackColor = True
        '
        'chkEnregistrementDifferencesTranspondeurManque
        '
        Me.chkEnregistrementDifferencesTranspondeurManque.AutoSize = True
        Me.chkEnregistrementDifferencesTranspondeurManque.Checked = True
        Me.chkEnregistrementDifferencesTranspondeurManque.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnregistrementDifferencesTranspondeurManque.Location = New System.Drawing.Point(24, 141)
        Me.chkEnregistrementDifferencesTranspondeurManque.Name = "chkEnregistrementDifferencesTranspondeurManque"
        Me.chkEnregistrementDifferencesTranspondeurManque.Size = New System.Drawing.Size(273, 17)
        Me.chkEnregistrementDifferencesTranspondeurManque.TabIndex = 6
        Me.chkEnregistrementDifferencesTranspondeurManque.Text = "chkEnregistrementDifferencesTranspondeurManque"
        Me.chkEnregistrementDifferencesTranspondeurManque.UseVisualStyleBackColor = True
        '
        'chkEnregistrementTranspondeur
        '
        Me.chkEnregistrementTranspondeur.AutoSize = True
        Me.chkEnregistrementTranspondeur.Checked = True
        Me.chkEnregistrementTranspondeur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnregistrementTranspondeur.Location = New System.Drawing.Point(24, 82)
        Me.chkEnregistrementTranspondeur.Name = "chkEnregistrementTranspondeur"
        Me.chkEnregistrementTranspondeur.Size = New System.Drawing.Size(180, 17)
        Me.chkEnregistrementTranspondeur.TabIndex = 3
        Me.chkEnregistrementTranspondeur.Text = "chkEnregistrementTranspondeur"
        Me.chkEnregistrementTranspondeur.UseVisualStyleBackColor = True
        '
        'chkEnregistrementPhotoCellule
        '
        Me.chkEnregistrementPhotoCellule.AutoSize = True
        Me.chkEnregistrementPhotoCellule.Checked = True
        Me.chkEnregistrementPhotoCellule.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnregistrementPhotoCellule.Location = New System.Drawing.Point(24, 23)
        Me.chkEnregistrementPhotoCellule.Name = "chkEnregistrementPhotoCellule"
        Me.chkEnregistrementPhotoCellule.Size = New System.Drawing.Size(173, 17)
        Me.chkEnregistrementPhotoCellule.TabIndex = 0
        Me.chkEnregistrementPhotoCellule.Text = "chkEnregistrementPhotoCellule"
        Me.chkEnregistrementPhotoCellule.UseVisualStyleBackColor = True
        '
        'dgvDifferencesTranspondeurManque
        '
        Me.dgvDifferencesTranspondeurManque.AllowUserToAddRows = False
        Me.dgvDifferencesTranspondeurManque.AllowUserToDeleteRows = False
        Me.dgvDifferencesTranspondeurManque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDifferencesTranspondeurManque.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvDifferencesTranspondeurManque.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDifferencesTranspondeurManque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDifferencesTranspondeurManque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cCanal, Me.cDifference})
        Me.dgvDifferencesTranspondeurManque.Location = New System.Drawing.Point(43, 164)
        Me.dgvDifferencesTranspondeurManque.Name = "dgvDifferencesTranspondeurManque"
        Me.dgvDifferencesTranspondeurManque.RowHeadersVisible = False
        Me.dgvDifferencesTranspondeurManque.Size = New System.Drawing.Size(240, 88)
        Me.dgvDifferencesTranspondeurManque.TabIndex = 7
        '
        'cCanal
        '
        Me.cCanal.HeaderText = "cCanal"
        Me.cCanal.Name = "cCanal"
        Me.cCanal.ReadOnly = True
        '
        'cDifference
        '
        Me.cDifference.HeaderText = "cDifference"
        Me.cDifference.Name = "cDifference"
        '
        'gbDetectionMouvements
        '
        Me.gbDetectionMouvements.BackColor = System.Drawing.Color.Transparent
        Me.gbDetectionMouvements.Controls.Add(Me.lblNiveauMouvement)
        Me.gbDetectionMouvements.Controls.Add(Me.numDifferencePixel)
        Me.gbDetectionMouvements.Controls.Add(Me.numNiveauMouvement)
        Me.gbDetectionMouvements.Controls.Add(Me.lblDifferencePixel)
        Me.gbDetectionMouvements.Controls.Add(Me.lblNiveauMouvementUnite)
        Me.gbDetectionMouvements.DoubleBuffered = False
        Me.gbDetectionMouvements.Image = My.Resources.Resources.DetectionMouvement24x24
        Me.gbDetectionMouvements.Location = New System.Drawing.Point(12, 280)
        Me.gbDetectionMouvements.Name = "gbDetectionMouvements"
        Me.gbDetectionMouvements.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbDetectionMouvements.Size = New System.Drawing.Size(392, 87)
        Me.gbDetectionMouvements.TabIndex = 1
        Me.gbDetectionMouvements.Text = "gbDetectionMouvements"
        Me.gbDetectionMouvements.TextColor = System.Drawing.Color.Black
        Me.gbDetectionMouvements.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDetectionMouvements.UtiliserGDI = True
        '
        'lblNiveauMouvement
        '
        Me.lblNiveauMouvement.Location = New System.Drawing.Point(24, 23)
        Me.lblNiveauMouvement.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNiveauMouvement.Name = "lblNiveauMouvement"
        Me.lblNiveauMouvement.Size = New System.Drawing.Size(150, 26)
        Me.lblNiveauMouvement.TabIndex = 23
        Me.lblNiveauMouvement.Text = "lblNiveauMouvement"
        '
        'numDifferencePixel
        '
        Me.numDifferencePixel.Location = New System.Drawing.Point(180, 53)
        Me.numDifferencePixel.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numDifferencePixel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDifferencePixel.Name = "numDifferencePixel"
        Me.numDifferencePixel.Size = New System.Drawing.Size(77, 20)
        Me.numDifferencePixel.TabIndex = 1
        Me.numDifferencePixel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numNiveauMouvement
        '
        Me.numNiveauMouvement.DecimalPlaces = 2
        Me.numNiveauMouvement.Location = New System.Drawing.Point(180, 21)
        Me.numNiveauMouvement.Name = "numNiveauMouvement"
        Me.numNiveauMouvement.Size = New System.Drawing.Size(77, 20)
        Me.numNiveauMouvement.TabIndex = 0
        '
        'lblDifferencePixel
        '
        Me.lblDifferencePixel.Location = New System.Drawing.Point(24, 55)
        Me.lblDifferencePixel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDifferencePixel.Name = "lblDifferencePixel"
        Me.lblDifferencePixel.Size = New System.Drawing.Size(150, 26)
        Me.lblDifferencePixel.TabIndex = 31
        Me.lblDifferencePixel.Text = "lblDifferencePixel"
        '
        'lblNiveauMouvementUnite
        '
        Me.lblNiveauMouvementUnite.AutoSize = True
        Me.lblNiveauMouvementUnite.Location = New System.Drawing.Point(263, 23)
        Me.lblNiveauMouvementUnite.Name = "lblNiveauMouvementUnite"
        Me.lblNiveauMouvementUnite.Size = New System.Drawing.Size(15, 13)
        Me.lblNiveauMouvementUnite.TabIndex = 30
        Me.lblNiveauMouvementUnite.Text = "%"
        '
        'FormOptions
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.ClientSize = New System.Drawing.Size(416, 511)
        Me.Controls.Add(Me.gbDetectionMouvements)
        Me.Controls.Add(Me.gbCameraDecodeur)
        Me.Controls.Add(Me.gbEnregistrementImages)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormOptions"
        Me.gbEnregistrementImages.ResumeLayout(False)
        Me.gbEnregistrementImages.PerformLayout()
        CType(Me.numApresDetection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAvantDetection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCameraDecodeur.ResumeLayout(False)
        Me.gbCameraDecodeur.PerformLayout()
        CType(Me.numEnregistrementTranspondeurManque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEnregistrementPhotoCelulleManque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDifferencesTranspondeurManque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDetectionMouvements.ResumeLayout(False)
        Me.gbDetectionMouvements.PerformLayout()
        CType(Me.numDifferencePixel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNiveauMouvement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAnnuler As Button
    Friend WithEvents btOK As Button
    Friend WithEvents gbEnregistrementImages As Syvivex.Controles.GroupBox
    Friend WithEvents lblApresDetectionUnite As Label
    Friend WithEvents lblAvantDetection As Label
    Friend WithEvents numApresDetection As NumericUpDown
    Friend WithEvents numAvantDetection As NumericUpDown
    Friend WithEvents lblApresDetection As Label
    Friend WithEvents lblAvantDetectionUnite As Label
    Friend WithEvents gbCameraDecodeur As Syvivex.Controles.GroupBox
    Friend WithEvents chkEnregistrementDifferencesTranspondeurManque As CheckBox
    Friend WithEvents chkEnregistrementTranspondeur As CheckBox
    Friend WithEvents chkEnregistrementPhotoCellule As CheckBox
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents dgvDifferencesTranspondeurManque As DataGridView
    Friend WithEvents cCanal As DataGridViewTextBoxColumn
    Friend WithEvents cDifference As DataGridViewTextBoxColumn
    Friend WithEvents numEnregistrementTranspondeurManque As NumericUpDown
    Friend WithEvents lblEnregistrementTranspondeurManqueUnite As Label
    Friend WithEvents chkEnregistrementTranspondeurManque As CheckBox
    Friend WithEvents numEnregistrementPhotoCelulleManque As NumericUpDown
    Friend WithEvents lblEnregistrementPhotoCelulleManqueUnite As Label
    Friend WithEvents chkEnregistrementPhotoCelulleManque As CheckBox
    Friend WithEvents gbDetectionMouvements As Syvivex.Controles.GroupBox
    Friend WithEvents lblNiveauMouvement As Label
    Friend WithEvents numDifferencePixel As NumericUpDown
    Friend WithEvents numNiveauMouvement As NumericUpDown
    Friend WithEvents lblDifferencePixel As Label
    Friend WithEvents lblNiveauMouvementUnite As Label
End Class
