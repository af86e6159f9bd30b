<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCameraControle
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
        Me.gbPTZ = New Syvivex.Controles.GroupBox()
        Me.btHaut = New System.Windows.Forms.Button()
        Me.btGauche = New System.Windows.Forms.Button()
        Me.btDroite = New System.Windows.Forms.Button()
        Me.btBas = New System.Windows.Forms.Button()
        Me.lblIncrementation = New System.Windows.Forms.Label()
        Me.numIncrementation = New System.Windows.Forms.NumericUpDown()
        Me.gbZoom = New Syvivex.Controles.GroupBox()
        Me.lblZoomMin = New System.Windows.Forms.Label()
        Me.lblZoomMax = New System.Windows.Forms.Label()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.tbZoom = New System.Windows.Forms.TrackBar()
        Me.lblMiseAuPoint = New System.Windows.Forms.Label()
        Me.tbMiseAuPoint = New System.Windows.Forms.TrackBar()
        Me.btAutoFocus = New System.Windows.Forms.Button()
        Me.chkDigital = New System.Windows.Forms.CheckBox()
        Me.gbOptique = New Syvivex.Controles.GroupBox()
        Me.lblOptiqueMin = New System.Windows.Forms.Label()
        Me.lblOptiqueMax = New System.Windows.Forms.Label()
        Me.lblLuminosite = New System.Windows.Forms.Label()
        Me.tbLuminosite = New System.Windows.Forms.TrackBar()
        Me.lblOptique = New System.Windows.Forms.Label()
        Me.tbOptique = New System.Windows.Forms.TrackBar()
        Me.chkOptiqueAutomatique = New System.Windows.Forms.CheckBox()
        Me.gbPTZ.SuspendLayout()
        Me.gbZoom.SuspendLayout()
        Me.gbOptique.SuspendLayout()
        CType(Me.numIncrementation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMiseAuPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLuminosite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbOptique, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbPTZ
        '
        Me.gbPTZ.BackColor = System.Drawing.Color.Transparent
        Me.gbPTZ.Controls.Add(Me.btHaut)
        Me.gbPTZ.Controls.Add(Me.btGauche)
        Me.gbPTZ.Controls.Add(Me.btDroite)
        Me.gbPTZ.Controls.Add(Me.btBas)
        Me.gbPTZ.Controls.Add(Me.lblIncrementation)
        Me.gbPTZ.Controls.Add(Me.numIncrementation)
        Me.gbPTZ.DoubleBuffered = False
        Me.gbPTZ.Image = My.Resources.Resources.Joystick24x24
        Me.gbPTZ.Location = New System.Drawing.Point(12, 12)
        Me.gbPTZ.Name = "gbPTZ"
        Me.gbPTZ.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbPTZ.Size = New System.Drawing.Size(276, 112)
        Me.gbPTZ.TabIndex = 0
        Me.gbPTZ.Text = "gbPTZ"
        Me.gbPTZ.TextColor = System.Drawing.Color.Black
        Me.gbPTZ.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPTZ.UtiliserGDI = True
        '
        'btHaut
        '
        Me.btHaut.Location = New System.Drawing.Point(60, 24)
        Me.btHaut.Name = "btHaut"
        Me.btHaut.Size = New System.Drawing.Size(32, 26)
        Me.btHaut.TabIndex = 0
        Me.btHaut.Text = "▲"
        Me.btHaut.UseVisualStyleBackColor = True
        '
        'btGauche
        '
        Me.btGauche.Location = New System.Drawing.Point(24, 52)
        Me.btGauche.Name = "btGauche"
        Me.btGauche.Size = New System.Drawing.Size(32, 26)
        Me.btGauche.TabIndex = 1
        Me.btGauche.Text = "◄"
        Me.btGauche.UseVisualStyleBackColor = True
        '
        'btDroite
        '
        Me.btDroite.Location = New System.Drawing.Point(96, 52)
        Me.btDroite.Name = "btDroite"
        Me.btDroite.Size = New System.Drawing.Size(32, 26)
        Me.btDroite.TabIndex = 2
        Me.btDroite.Text = "►"
        Me.btDroite.UseVisualStyleBackColor = True
        '
        'btBas
        '
        Me.btBas.Location = New System.Drawing.Point(60, 80)
        Me.btBas.Name = "btBas"
        Me.btBas.Size = New System.Drawing.Size(32, 26)
        Me.btBas.TabIndex = 3
        Me.btBas.Text = "▼"
        Me.btBas.UseVisualStyleBackColor = True
        '
        'lblIncrementation
        '
        Me.lblIncrementation.Location = New System.Drawing.Point(150, 40)
        Me.lblIncrementation.Name = "lblIncrementation"
        Me.lblIncrementation.Size = New System.Drawing.Size(110, 13)
        Me.lblIncrementation.TabIndex = 20
        Me.lblIncrementation.Text = "lblIncrementation"
        '
        'numIncrementation
        '
        Me.numIncrementation.Location = New System.Drawing.Point(150, 58)
        Me.numIncrementation.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.numIncrementation.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numIncrementation.Name = "numIncrementation"
        Me.numIncrementation.Size = New System.Drawing.Size(60, 20)
        Me.numIncrementation.TabIndex = 4
        Me.numIncrementation.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'gbZoom
        '
        Me.gbZoom.BackColor = System.Drawing.Color.Transparent
        Me.gbZoom.Controls.Add(Me.lblZoomMin)
        Me.gbZoom.Controls.Add(Me.lblZoomMax)
        Me.gbZoom.Controls.Add(Me.lblZoom)
        Me.gbZoom.Controls.Add(Me.tbZoom)
        Me.gbZoom.Controls.Add(Me.lblMiseAuPoint)
        Me.gbZoom.Controls.Add(Me.tbMiseAuPoint)
        Me.gbZoom.Controls.Add(Me.btAutoFocus)
        Me.gbZoom.Controls.Add(Me.chkDigital)
        Me.gbZoom.DoubleBuffered = False
        Me.gbZoom.Image = My.Resources.Resources.Zoom24x24
        Me.gbZoom.Location = New System.Drawing.Point(12, 130)
        Me.gbZoom.Name = "gbZoom"
        Me.gbZoom.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbZoom.Size = New System.Drawing.Size(276, 150)
        Me.gbZoom.TabIndex = 1
        Me.gbZoom.Text = "gbZoom"
        Me.gbZoom.TextColor = System.Drawing.Color.Black
        Me.gbZoom.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbZoom.UtiliserGDI = True
        '
        'lblZoomMin
        '
        Me.lblZoomMin.AutoSize = True
        Me.lblZoomMin.Location = New System.Drawing.Point(88, 22)
        Me.lblZoomMin.Name = "lblZoomMin"
        Me.lblZoomMin.TabIndex = 20
        Me.lblZoomMin.Text = "lblZoomMin"
        '
        'lblZoomMax
        '
        Me.lblZoomMax.AutoSize = True
        Me.lblZoomMax.Location = New System.Drawing.Point(236, 22)
        Me.lblZoomMax.Name = "lblZoomMax"
        Me.lblZoomMax.TabIndex = 21
        Me.lblZoomMax.Text = "lblZoomMax"
        '
        'lblZoom
        '
        Me.lblZoom.Location = New System.Drawing.Point(24, 46)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(60, 13)
        Me.lblZoom.TabIndex = 22
        Me.lblZoom.Text = "lblZoom"
        '
        'tbZoom
        '
        Me.tbZoom.AutoSize = False
        Me.tbZoom.LargeChange = 1000
        Me.tbZoom.Location = New System.Drawing.Point(86, 40)
        Me.tbZoom.Maximum = 9999
        Me.tbZoom.Minimum = 1
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Size = New System.Drawing.Size(180, 32)
        Me.tbZoom.SmallChange = 100
        Me.tbZoom.TabIndex = 0
        Me.tbZoom.TickFrequency = 1000
        Me.tbZoom.Value = 1
        '
        'lblMiseAuPoint
        '
        Me.lblMiseAuPoint.Location = New System.Drawing.Point(24, 84)
        Me.lblMiseAuPoint.Name = "lblMiseAuPoint"
        Me.lblMiseAuPoint.Size = New System.Drawing.Size(60, 13)
        Me.lblMiseAuPoint.TabIndex = 23
        Me.lblMiseAuPoint.Text = "lblMiseAuPoint"
        '
        'tbMiseAuPoint
        '
        Me.tbMiseAuPoint.AutoSize = False
        Me.tbMiseAuPoint.LargeChange = 1000
        Me.tbMiseAuPoint.Location = New System.Drawing.Point(86, 78)
        Me.tbMiseAuPoint.Maximum = 9999
        Me.tbMiseAuPoint.Minimum = 1
        Me.tbMiseAuPoint.Name = "tbMiseAuPoint"
        Me.tbMiseAuPoint.Size = New System.Drawing.Size(180, 32)
        Me.tbMiseAuPoint.SmallChange = 100
        Me.tbMiseAuPoint.TabIndex = 1
        Me.tbMiseAuPoint.TickFrequency = 1000
        Me.tbMiseAuPoint.Value = 5000
        '
        'btAutoFocus
        '
        Me.btAutoFocus.Location = New System.Drawing.Point(24, 118)
        Me.btAutoFocus.Name = "btAutoFocus"
        Me.btAutoFocus.Size = New System.Drawing.Size(150, 23)
        Me.btAutoFocus.TabIndex = 2
        Me.btAutoFocus.Text = "btAutoFocus"
        Me.btAutoFocus.UseVisualStyleBackColor = True
        '
        'chkDigital
        '
        Me.chkDigital.AutoSize = True
        Me.chkDigital.Checked = True
        Me.chkDigital.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDigital.Location = New System.Drawing.Point(186, 121)
        Me.chkDigital.Name = "chkDigital"
        Me.chkDigital.TabIndex = 3
        Me.chkDigital.Text = "chkDigital"
        Me.chkDigital.UseVisualStyleBackColor = True
        '
        'gbOptique
        '
        Me.gbOptique.BackColor = System.Drawing.Color.Transparent
        Me.gbOptique.Controls.Add(Me.lblOptiqueMin)
        Me.gbOptique.Controls.Add(Me.lblOptiqueMax)
        Me.gbOptique.Controls.Add(Me.lblLuminosite)
        Me.gbOptique.Controls.Add(Me.tbLuminosite)
        Me.gbOptique.Controls.Add(Me.lblOptique)
        Me.gbOptique.Controls.Add(Me.tbOptique)
        Me.gbOptique.Controls.Add(Me.chkOptiqueAutomatique)
        Me.gbOptique.DoubleBuffered = False
        Me.gbOptique.Image = My.Resources.Resources.Camera24x24
        Me.gbOptique.Location = New System.Drawing.Point(12, 286)
        Me.gbOptique.Name = "gbOptique"
        Me.gbOptique.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbOptique.Size = New System.Drawing.Size(276, 140)
        Me.gbOptique.TabIndex = 2
        Me.gbOptique.Text = "gbOptique"
        Me.gbOptique.TextColor = System.Drawing.Color.Black
        Me.gbOptique.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptique.UtiliserGDI = True
        '
        'lblOptiqueMin
        '
        Me.lblOptiqueMin.AutoSize = True
        Me.lblOptiqueMin.Location = New System.Drawing.Point(88, 22)
        Me.lblOptiqueMin.Name = "lblOptiqueMin"
        Me.lblOptiqueMin.TabIndex = 20
        Me.lblOptiqueMin.Text = "lblOptiqueMin"
        '
        'lblOptiqueMax
        '
        Me.lblOptiqueMax.AutoSize = True
        Me.lblOptiqueMax.Location = New System.Drawing.Point(236, 22)
        Me.lblOptiqueMax.Name = "lblOptiqueMax"
        Me.lblOptiqueMax.TabIndex = 21
        Me.lblOptiqueMax.Text = "lblOptiqueMax"
        '
        'lblLuminosite
        '
        Me.lblLuminosite.Location = New System.Drawing.Point(24, 46)
        Me.lblLuminosite.Name = "lblLuminosite"
        Me.lblLuminosite.Size = New System.Drawing.Size(60, 13)
        Me.lblLuminosite.TabIndex = 22
        Me.lblLuminosite.Text = "lblLuminosite"
        '
        'tbLuminosite
        '
        Me.tbLuminosite.AutoSize = False
        Me.tbLuminosite.LargeChange = 1000
        Me.tbLuminosite.Location = New System.Drawing.Point(86, 40)
        Me.tbLuminosite.Maximum = 9999
        Me.tbLuminosite.Minimum = 1
        Me.tbLuminosite.Name = "tbLuminosite"
        Me.tbLuminosite.Size = New System.Drawing.Size(180, 32)
        Me.tbLuminosite.SmallChange = 100
        Me.tbLuminosite.TabIndex = 0
        Me.tbLuminosite.TickFrequency = 1000
        Me.tbLuminosite.Value = 5000
        '
        'lblOptique
        '
        Me.lblOptique.Location = New System.Drawing.Point(24, 84)
        Me.lblOptique.Name = "lblOptique"
        Me.lblOptique.Size = New System.Drawing.Size(60, 13)
        Me.lblOptique.TabIndex = 23
        Me.lblOptique.Text = "lblOptique"
        '
        'tbOptique
        '
        Me.tbOptique.AutoSize = False
        Me.tbOptique.LargeChange = 1000
        Me.tbOptique.Location = New System.Drawing.Point(86, 78)
        Me.tbOptique.Maximum = 9999
        Me.tbOptique.Minimum = 1
        Me.tbOptique.Name = "tbOptique"
        Me.tbOptique.Size = New System.Drawing.Size(180, 32)
        Me.tbOptique.SmallChange = 100
        Me.tbOptique.TabIndex = 1
        Me.tbOptique.TickFrequency = 1000
        Me.tbOptique.Value = 5000
        '
        'chkOptiqueAutomatique
        '
        Me.chkOptiqueAutomatique.AutoSize = True
        Me.chkOptiqueAutomatique.Location = New System.Drawing.Point(24, 112)
        Me.chkOptiqueAutomatique.Name = "chkOptiqueAutomatique"
        Me.chkOptiqueAutomatique.TabIndex = 2
        Me.chkOptiqueAutomatique.Text = "Auto"
        Me.chkOptiqueAutomatique.UseVisualStyleBackColor = True
        '
        'FormCameraControle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 438)
        Me.Controls.Add(Me.gbPTZ)
        Me.Controls.Add(Me.gbZoom)
        Me.Controls.Add(Me.gbOptique)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCameraControle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FormCameraControle"
        Me.gbPTZ.ResumeLayout(False)
        Me.gbPTZ.PerformLayout()
        Me.gbZoom.ResumeLayout(False)
        Me.gbZoom.PerformLayout()
        Me.gbOptique.ResumeLayout(False)
        Me.gbOptique.PerformLayout()
        CType(Me.numIncrementation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMiseAuPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLuminosite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbOptique, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbPTZ As Syvivex.Controles.GroupBox
    Friend WithEvents btHaut As Button
    Friend WithEvents btGauche As Button
    Friend WithEvents btDroite As Button
    Friend WithEvents btBas As Button
    Friend WithEvents lblIncrementation As Label
    Friend WithEvents numIncrementation As NumericUpDown
    Friend WithEvents gbZoom As Syvivex.Controles.GroupBox
    Friend WithEvents lblZoomMin As Label
    Friend WithEvents lblZoomMax As Label
    Friend WithEvents lblZoom As Label
    Friend WithEvents tbZoom As TrackBar
    Friend WithEvents lblMiseAuPoint As Label
    Friend WithEvents tbMiseAuPoint As TrackBar
    Friend WithEvents btAutoFocus As Button
    Friend WithEvents chkDigital As CheckBox
    Friend WithEvents gbOptique As Syvivex.Controles.GroupBox
    Friend WithEvents lblOptiqueMin As Label
    Friend WithEvents lblOptiqueMax As Label
    Friend WithEvents lblLuminosite As Label
    Friend WithEvents tbLuminosite As TrackBar
    Friend WithEvents lblOptique As Label
    Friend WithEvents tbOptique As TrackBar
    Friend WithEvents chkOptiqueAutomatique As CheckBox
End Class
