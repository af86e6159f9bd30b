<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCamera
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
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btTester = New System.Windows.Forms.Button()
        Me.gbCamera = New Syvivex.Controles.GroupBox()
        Me.lblAdresseIp = New System.Windows.Forms.Label()
        Me.txtAdresseIp = New System.Windows.Forms.TextBox()
        Me.lblUtilisateur = New System.Windows.Forms.Label()
        Me.txtUtilisateur = New System.Windows.Forms.TextBox()
        Me.lblMotPasse = New System.Windows.Forms.Label()
        Me.txtMotPasse = New System.Windows.Forms.TextBox()
        Me.lblImages = New System.Windows.Forms.Label()
        Me.numImages = New System.Windows.Forms.NumericUpDown()
        Me.lblCompression = New System.Windows.Forms.Label()
        Me.numCompression = New System.Windows.Forms.NumericUpDown()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.cbResolution = New System.Windows.Forms.ComboBox()
        Me.gbCamera.SuspendLayout()
        CType(Me.numImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCompression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btAnnuler.Location = New System.Drawing.Point(233, 220)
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
        Me.btOK.Location = New System.Drawing.Point(152, 220)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btTester
        '
        Me.btTester.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btTester.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btTester.Location = New System.Drawing.Point(12, 220)
        Me.btTester.Name = "btTester"
        Me.btTester.Size = New System.Drawing.Size(90, 23)
        Me.btTester.TabIndex = 1
        Me.btTester.Text = "btTester"
        Me.btTester.UseVisualStyleBackColor = True
        '
        'gbCamera
        '
        Me.gbCamera.BackColor = System.Drawing.Color.Transparent
        Me.gbCamera.Controls.Add(Me.lblAdresseIp)
        Me.gbCamera.Controls.Add(Me.txtAdresseIp)
        Me.gbCamera.Controls.Add(Me.lblUtilisateur)
        Me.gbCamera.Controls.Add(Me.txtUtilisateur)
        Me.gbCamera.Controls.Add(Me.lblMotPasse)
        Me.gbCamera.Controls.Add(Me.txtMotPasse)
        Me.gbCamera.Controls.Add(Me.lblImages)
        Me.gbCamera.Controls.Add(Me.numImages)
        Me.gbCamera.Controls.Add(Me.lblCompression)
        Me.gbCamera.Controls.Add(Me.numCompression)
        Me.gbCamera.Controls.Add(Me.lblResolution)
        Me.gbCamera.Controls.Add(Me.cbResolution)
        Me.gbCamera.DoubleBuffered = False
        Me.gbCamera.Image = My.Resources.Resources.Camera24x24
        Me.gbCamera.Location = New System.Drawing.Point(12, 12)
        Me.gbCamera.Name = "gbCamera"
        Me.gbCamera.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbCamera.Size = New System.Drawing.Size(296, 200)
        Me.gbCamera.TabIndex = 0
        Me.gbCamera.Text = "gbCamera"
        Me.gbCamera.TextColor = System.Drawing.Color.Black
        Me.gbCamera.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCamera.UtiliserGDI = True
        '
        'lblAdresseIp
        '
        Me.lblAdresseIp.Location = New System.Drawing.Point(24, 29)
        Me.lblAdresseIp.Name = "lblAdresseIp"
        Me.lblAdresseIp.Size = New System.Drawing.Size(110, 13)
        Me.lblAdresseIp.TabIndex = 20
        Me.lblAdresseIp.Text = "lblAdresseIp"
        '
        'txtAdresseIp
        '
        Me.txtAdresseIp.Location = New System.Drawing.Point(140, 26)
        Me.txtAdresseIp.Name = "txtAdresseIp"
        Me.txtAdresseIp.Size = New System.Drawing.Size(140, 20)
        Me.txtAdresseIp.TabIndex = 0
        '
        'lblUtilisateur
        '
        Me.lblUtilisateur.Location = New System.Drawing.Point(24, 57)
        Me.lblUtilisateur.Name = "lblUtilisateur"
        Me.lblUtilisateur.Size = New System.Drawing.Size(110, 13)
        Me.lblUtilisateur.TabIndex = 21
        Me.lblUtilisateur.Text = "lblUtilisateur"
        '
        'txtUtilisateur
        '
        Me.txtUtilisateur.Location = New System.Drawing.Point(140, 54)
        Me.txtUtilisateur.Name = "txtUtilisateur"
        Me.txtUtilisateur.Size = New System.Drawing.Size(140, 20)
        Me.txtUtilisateur.TabIndex = 1
        '
        'lblMotPasse
        '
        Me.lblMotPasse.Location = New System.Drawing.Point(24, 85)
        Me.lblMotPasse.Name = "lblMotPasse"
        Me.lblMotPasse.Size = New System.Drawing.Size(110, 13)
        Me.lblMotPasse.TabIndex = 22
        Me.lblMotPasse.Text = "lblMotPasse"
        '
        'txtMotPasse
        '
        Me.txtMotPasse.Location = New System.Drawing.Point(140, 82)
        Me.txtMotPasse.Name = "txtMotPasse"
        Me.txtMotPasse.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMotPasse.Size = New System.Drawing.Size(140, 20)
        Me.txtMotPasse.TabIndex = 2
        '
        'lblImages
        '
        Me.lblImages.Location = New System.Drawing.Point(24, 113)
        Me.lblImages.Name = "lblImages"
        Me.lblImages.Size = New System.Drawing.Size(110, 13)
        Me.lblImages.TabIndex = 23
        Me.lblImages.Text = "lblImages"
        '
        'numImages
        '
        Me.numImages.Location = New System.Drawing.Point(140, 110)
        Me.numImages.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.numImages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numImages.Name = "numImages"
        Me.numImages.Size = New System.Drawing.Size(77, 20)
        Me.numImages.TabIndex = 3
        Me.numImages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblCompression
        '
        Me.lblCompression.Location = New System.Drawing.Point(24, 141)
        Me.lblCompression.Name = "lblCompression"
        Me.lblCompression.Size = New System.Drawing.Size(110, 13)
        Me.lblCompression.TabIndex = 24
        Me.lblCompression.Text = "lblCompression"
        '
        'numCompression
        '
        Me.numCompression.Location = New System.Drawing.Point(140, 138)
        Me.numCompression.Name = "numCompression"
        Me.numCompression.Size = New System.Drawing.Size(77, 20)
        Me.numCompression.TabIndex = 4
        '
        'lblResolution
        '
        Me.lblResolution.Location = New System.Drawing.Point(24, 169)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(110, 13)
        Me.lblResolution.TabIndex = 25
        Me.lblResolution.Text = "lblResolution"
        '
        'cbResolution
        '
        Me.cbResolution.Items.AddRange(New Object() {"1920x1080", "1280x720", "800x600", "640x480", "320x240"})
        Me.cbResolution.Location = New System.Drawing.Point(140, 166)
        Me.cbResolution.Name = "cbResolution"
        Me.cbResolution.Size = New System.Drawing.Size(140, 21)
        Me.cbResolution.TabIndex = 5
        '
        'FormCamera
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.ClientSize = New System.Drawing.Size(320, 255)
        Me.Controls.Add(Me.gbCamera)
        Me.Controls.Add(Me.btTester)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btAnnuler)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCamera"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormCamera"
        Me.gbCamera.ResumeLayout(False)
        Me.gbCamera.PerformLayout()
        CType(Me.numImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCompression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAnnuler As Button
    Friend WithEvents btOK As Button
    Friend WithEvents btTester As Button
    Friend WithEvents gbCamera As Syvivex.Controles.GroupBox
    Friend WithEvents lblAdresseIp As Label
    Friend WithEvents txtAdresseIp As TextBox
    Friend WithEvents lblUtilisateur As Label
    Friend WithEvents txtUtilisateur As TextBox
    Friend WithEvents lblMotPasse As Label
    Friend WithEvents txtMotPasse As TextBox
    Friend WithEvents lblImages As Label
    Friend WithEvents numImages As NumericUpDown
    Friend WithEvents lblCompression As Label
    Friend WithEvents numCompression As NumericUpDown
    Friend WithEvents lblResolution As Label
    Friend WithEvents cbResolution As ComboBox
End Class
