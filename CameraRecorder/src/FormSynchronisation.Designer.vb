<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSynchronisation
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.TimerDateHeure = New System.Windows.Forms.Timer(Me.components)
        Me.gbSynchronisation = New Syvivex.Controles.GroupBox()
        Me.lblSynchronisationImageAffichee = New System.Windows.Forms.Label()
        Me.btSynchronisationImageAffichee = New System.Windows.Forms.Button()
        Me.btSynchronisationPassageCellule = New System.Windows.Forms.Button()
        Me.lblSynchronisationPassageCellule = New System.Windows.Forms.Label()
        Me.btSynchronisationManuelle = New System.Windows.Forms.Button()
        Me.tsSynchronisationManuelle = New Syvivex.Controles.TimeSpanControl()
        Me.lblSynchronisationManuelle = New System.Windows.Forms.Label()
        Me.lblTempsEcouleValeur = New System.Windows.Forms.Label()
        Me.lblTempsEcoule = New System.Windows.Forms.Label()
        Me.lblDateHeure = New System.Windows.Forms.Label()
        Me.gbDateHeure = New Syvivex.Controles.GroupBox()
        Me.lblDateHeureValeur = New System.Windows.Forms.Label()
        Me.btDateHeure = New System.Windows.Forms.Button()
        Me.dtDateHeure = New Syvivex.Controles.DateTimeControl()
        Me.lblAjusterDateHeure = New System.Windows.Forms.Label()
        Me.gbSynchronisation.SuspendLayout()
        Me.gbDateHeure.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btAnnuler.Location = New System.Drawing.Point(490, 276)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btAnnuler.TabIndex = 3
        Me.btAnnuler.Text = "btAnnuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(409, 276)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'TimerDateHeure
        '
        Me.TimerDateHeure.Enabled = True
        '
        'gbSynchronisation
        '
        Me.gbSynchronisation.AutoSize = True
        Me.gbSynchronisation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbSynchronisation.BackColor = System.Drawing.Color.Transparent
        Me.gbSynchronisation.Controls.Add(Me.lblSynchronisationImageAffichee)
        Me.gbSynchronisation.Controls.Add(Me.btSynchronisationImageAffichee)
        Me.gbSynchronisation.Controls.Add(Me.btSynchronisationPassageCellule)
        Me.gbSynchronisation.Controls.Add(Me.lblSynchronisationPassageCellule)
        Me.gbSynchronisation.Controls.Add(Me.btSynchronisationManuelle)
        Me.gbSynchronisation.Controls.Add(Me.tsSynchronisationManuelle)
        Me.gbSynchronisation.Controls.Add(Me.lblSynchronisationManuelle)
        Me.gbSynchronisation.Controls.Add(Me.lblTempsEcouleValeur)
        Me.gbSynchronisation.Controls.Add(Me.lblTempsEcoule)
        Me.gbSynchronisation.DoubleBuffered = True
        Me.gbSynchronisation.Image = Global.CameraRecorder.My.Resources.Resources.Synchronisation24x24
        Me.gbSynchronisation.Location = New System.Drawing.Point(12, 105)
        Me.gbSynchronisation.Name = "gbSynchronisation"
        Me.gbSynchronisation.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbSynchronisation.Size = New System.Drawing.Size(551, 162)
        Me.gbSynchronisation.TabIndex = 1
        Me.gbSynchronisation.Text = "gbSynchronisation"
        Me.gbSynchronisation.TextColor = System.Drawing.SystemColors.ControlText
        Me.gbSynchronisation.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSynchronisation.UtiliserGDI = True
        '
        'lblSynchronisationImageAffichee
        '
        Me.lblSynchronisationImageAffichee.Location = New System.Drawing.Point(24, 130)
        Me.lblSynchronisationImageAffichee.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.lblSynchronisationImageAffichee.Name = "lblSynchronisationImageAffichee"
        Me.lblSynchronisationImageAffichee.Size = New System.Drawing.Size(332, 26)
        Me.lblSynchronisationImageAffichee.TabIndex = 33
        Me.lblSynchronisationImageAffichee.Text = "lblSynchronisationImageAffichee"
        '
        'btSynchronisationImageAffichee
        '
        Me.btSynchronisationImageAffichee.AutoSize = True
        Me.btSynchronisationImageAffichee.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btSynchronisationImageAffichee.Location = New System.Drawing.Point(362, 125)
        Me.btSynchronisationImageAffichee.MinimumSize = New System.Drawing.Size(75, 23)
        Me.btSynchronisationImageAffichee.Name = "btSynchronisationImageAffichee"
        Me.btSynchronisationImageAffichee.Size = New System.Drawing.Size(169, 23)
        Me.btSynchronisationImageAffichee.TabIndex = 3
        Me.btSynchronisationImageAffichee.Text = "btSynchronisationImageAffichee"
        Me.btSynchronisationImageAffichee.UseVisualStyleBackColor = True
        '
        'btSynchronisationPassageCellule
        '
        Me.btSynchronisationPassageCellule.AutoSize = True
        Me.btSynchronisationPassageCellule.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btSynchronisationPassageCellule.Location = New System.Drawing.Point(362, 88)
        Me.btSynchronisationPassageCellule.MinimumSize = New System.Drawing.Size(75, 23)
        Me.btSynchronisationPassageCellule.Name = "btSynchronisationPassageCellule"
        Me.btSynchronisationPassageCellule.Size = New System.Drawing.Size(173, 23)
        Me.btSynchronisationPassageCellule.TabIndex = 2
        Me.btSynchronisationPassageCellule.Text = "btSynchronisationPassageCellule"
        Me.btSynchronisationPassageCellule.UseVisualStyleBackColor = True
        '
        'lblSynchronisationPassageCellule
        '
        Me.lblSynchronisationPassageCellule.Location = New System.Drawing.Point(24, 93)
        Me.lblSynchronisationPassageCellule.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.lblSynchronisationPassageCellule.Name = "lblSynchronisationPassageCellule"
        Me.lblSynchronisationPassageCellule.Size = New System.Drawing.Size(332, 26)
        Me.lblSynchronisationPassageCellule.TabIndex = 30
        Me.lblSynchronisationPassageCellule.Text = "lblSynchronisationPassageCellule"
        '
        'btSynchronisationManuelle
        '
        Me.btSynchronisationManuelle.AutoSize = True
        Me.btSynchronisationManuelle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btSynchronisationManuelle.Location = New System.Drawing.Point(362, 50)
        Me.btSynchronisationManuelle.MinimumSize = New System.Drawing.Size(75, 23)
        Me.btSynchronisationManuelle.Name = "btSynchronisationManuelle"
        Me.btSynchronisationManuelle.Size = New System.Drawing.Size(144, 23)
        Me.btSynchronisationManuelle.TabIndex = 1
        Me.btSynchronisationManuelle.Text = "btSynchronisationManuelle"
        Me.btSynchronisationManuelle.UseVisualStyleBackColor = True
        '
        'tsSynchronisationManuelle
        '
        Me.tsSynchronisationManuelle.AutoriserValeurNegatif = False
        Me.tsSynchronisationManuelle.DoubleBuffered = False
        Me.tsSynchronisationManuelle.Format = "hh : mm : ss . fff"
        Me.tsSynchronisationManuelle.InterceptArrowKeys = False
        Me.tsSynchronisationManuelle.Location = New System.Drawing.Point(180, 53)
        Me.tsSynchronisationManuelle.Name = "tsSynchronisationManuelle"
        Me.tsSynchronisationManuelle.Size = New System.Drawing.Size(109, 20)
        Me.tsSynchronisationManuelle.TabIndex = 0
        Me.tsSynchronisationManuelle.Text = "00 : 00 : 00 . 000"
        '
        'lblSynchronisationManuelle
        '
        Me.lblSynchronisationManuelle.Location = New System.Drawing.Point(24, 55)
        Me.lblSynchronisationManuelle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSynchronisationManuelle.Name = "lblSynchronisationManuelle"
        Me.lblSynchronisationManuelle.Size = New System.Drawing.Size(150, 26)
        Me.lblSynchronisationManuelle.TabIndex = 27
        Me.lblSynchronisationManuelle.Text = "lblSynchronisationManuelle"
        '
        'lblTempsEcouleValeur
        '
        Me.lblTempsEcouleValeur.AutoSize = True
        Me.lblTempsEcouleValeur.Location = New System.Drawing.Point(177, 23)
        Me.lblTempsEcouleValeur.Name = "lblTempsEcouleValeur"
        Me.lblTempsEcouleValeur.Size = New System.Drawing.Size(112, 13)
        Me.lblTempsEcouleValeur.TabIndex = 26
        Me.lblTempsEcouleValeur.Text = "lblTempsEcouleValeur"
        '
        'lblTempsEcoule
        '
        Me.lblTempsEcoule.Location = New System.Drawing.Point(24, 23)
        Me.lblTempsEcoule.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTempsEcoule.Name = "lblTempsEcoule"
        Me.lblTempsEcoule.Size = New System.Drawing.Size(150, 26)
        Me.lblTempsEcoule.TabIndex = 24
        Me.lblTempsEcoule.Text = "lblTempsEcoule"
        '
        'lblDateHeure
        '
        Me.lblDateHeure.Location = New System.Drawing.Point(24, 23)
        Me.lblDateHeure.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDateHeure.Name = "lblDateHeure"
        Me.lblDateHeure.Size = New System.Drawing.Size(150, 26)
        Me.lblDateHeure.TabIndex = 25
        Me.lblDateHeure.Text = "lblDateHeure"
        '
        'gbDateHeure
        '
        Me.gbDateHeure.AutoSize = True
        Me.gbDateHeure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbDateHeure.Controls.Add(Me.lblDateHeureValeur)
        Me.gbDateHeure.Controls.Add(Me.btDateHeure)
        Me.gbDateHeure.Controls.Add(Me.dtDateHeure)
        Me.gbDateHeure.Controls.Add(Me.lblAjusterDateHeure)
        Me.gbDateHeure.Controls.Add(Me.lblDateHeure)
        Me.gbDateHeure.DoubleBuffered = True
        Me.gbDateHeure.Image = Global.CameraRecorder.My.Resources.Resources.Horloge24x24
        Me.gbDateHeure.Location = New System.Drawing.Point(12, 12)
        Me.gbDateHeure.Name = "gbDateHeure"
        Me.gbDateHeure.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbDateHeure.Size = New System.Drawing.Size(456, 87)
        Me.gbDateHeure.TabIndex = 0
        Me.gbDateHeure.Text = "gbDateHeure"
        Me.gbDateHeure.TextColor = System.Drawing.Color.Black
        Me.gbDateHeure.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDateHeure.UtiliserGDI = True
        '
        'lblDateHeureValeur
        '
        Me.lblDateHeureValeur.AutoSize = True
        Me.lblDateHeureValeur.Location = New System.Drawing.Point(177, 23)
        Me.lblDateHeureValeur.Name = "lblDateHeureValeur"
        Me.lblDateHeureValeur.Size = New System.Drawing.Size(99, 13)
        Me.lblDateHeureValeur.TabIndex = 35
        Me.lblDateHeureValeur.Text = "lblDateHeureValeur"
        '
        'btDateHeure
        '
        Me.btDateHeure.AutoSize = True
        Me.btDateHeure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btDateHeure.Location = New System.Drawing.Point(362, 52)
        Me.btDateHeure.MinimumSize = New System.Drawing.Size(75, 23)
        Me.btDateHeure.Name = "btDateHeure"
        Me.btDateHeure.Size = New System.Drawing.Size(78, 23)
        Me.btDateHeure.TabIndex = 1
        Me.btDateHeure.Text = "btDateHeure"
        Me.btDateHeure.UseVisualStyleBackColor = True
        '
        'dtDateHeure
        '
        Me.dtDateHeure.DoubleBuffered = False
        Me.dtDateHeure.Format = "dd / MM / yyyy    HH : mm : ss"
        Me.dtDateHeure.InterceptArrowKeys = False
        Me.dtDateHeure.Location = New System.Drawing.Point(180, 53)
        Me.dtDateHeure.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.dtDateHeure.Name = "dtDateHeure"
        Me.dtDateHeure.Size = New System.Drawing.Size(163, 20)
        Me.dtDateHeure.TabIndex = 0
        Me.dtDateHeure.Text = "01 / 01 / 0001    00 : 00 : 00"
        Me.dtDateHeure.Value = New Date(0L)
        '
        'lblAjusterDateHeure
        '
        Me.lblAjusterDateHeure.Location = New System.Drawing.Point(24, 55)
        Me.lblAjusterDateHeure.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.lblAjusterDateHeure.Name = "lblAjusterDateHeure"
        Me.lblAjusterDateHeure.Size = New System.Drawing.Size(150, 26)
        Me.lblAjusterDateHeure.TabIndex = 25
        Me.lblAjusterDateHeure.Text = "lblAjusterDateHeure"
        '
        'FormSynchronisation
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.ClientSize = New System.Drawing.Size(577, 311)
        Me.Controls.Add(Me.gbDateHeure)
        Me.Controls.Add(Me.gbSynchronisation)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSynchronisation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormSynchronisation"
        Me.gbSynchronisation.ResumeLayout(False)
        Me.gbSynchronisation.PerformLayout()
        Me.gbDateHeure.ResumeLayout(False)
        Me.gbDateHeure.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btAnnuler As Button
    Friend WithEvents btOK As Button
    Friend WithEvents gbSynchronisation As Syvivex.Controles.GroupBox
    Friend WithEvents lblTempsEcoule As Label
    Friend WithEvents lblDateHeure As Label
    Friend WithEvents lblSynchronisationManuelle As Label
    Friend WithEvents lblTempsEcouleValeur As Label
    Friend WithEvents TimerDateHeure As Timer
    Friend WithEvents tsSynchronisationManuelle As Syvivex.Controles.TimeSpanControl
    Friend WithEvents btSynchronisationManuelle As Button
    Friend WithEvents lblSynchronisationPassageCellule As Label
    Friend WithEvents btSynchronisationPassageCellule As Button
    Friend WithEvents btSynchronisationImageAffichee As Button
    Friend WithEvents lblSynchronisationImageAffichee As Label
    Friend WithEvents gbDateHeure As Syvivex.Controles.GroupBox
    Friend WithEvents dtDateHeure As Syvivex.Controles.DateTimeControl
    Friend WithEvents btDateHeure As Button
    Friend WithEvents lblDateHeureValeur As Label
    Friend WithEvents lblAjusterDateHeure As Label
End Class
