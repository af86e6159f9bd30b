<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChronometre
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
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.gbChronometre = New Syvivex.Controles.GroupBox()
        Me.chkActiver = New System.Windows.Forms.CheckBox()
        Me.rbPortSerie = New System.Windows.Forms.RadioButton()
        Me.cbPortSerie = New System.Windows.Forms.ComboBox()
        Me.rbAdresseIp = New System.Windows.Forms.RadioButton()
        Me.txtAdresseIp = New System.Windows.Forms.TextBox()
        Me.lblPortDistant = New System.Windows.Forms.Label()
        Me.numPortDistant = New System.Windows.Forms.NumericUpDown()
        Me.lblPortLocal = New System.Windows.Forms.Label()
        Me.numPortLocal = New System.Windows.Forms.NumericUpDown()
        Me.lblProtocole = New System.Windows.Forms.Label()
        Me.cbProtocole = New System.Windows.Forms.ComboBox()
        Me.chkTempsCourseHeureJour = New System.Windows.Forms.CheckBox()
        Me.btTester = New System.Windows.Forms.Button()
        Me.lblCanauxActifs = New System.Windows.Forms.Label()
        Me.dgvCanauxActifs = New System.Windows.Forms.DataGridView()
        Me.cCanal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cActif = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gbChronometre.SuspendLayout()
        CType(Me.numPortDistant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPortLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCanauxActifs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btAnnuler.Location = New System.Drawing.Point(329, 394)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btAnnuler.TabIndex = 2
        Me.btAnnuler.Text = "btAnnuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(248, 394)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'gbChronometre
        '
        Me.gbChronometre.BackColor = System.Drawing.Color.Transparent
        Me.gbChronometre.Controls.Add(Me.chkActiver)
        Me.gbChronometre.Controls.Add(Me.rbPortSerie)
        Me.gbChronometre.Controls.Add(Me.cbPortSerie)
        Me.gbChronometre.Controls.Add(Me.rbAdresseIp)
        Me.gbChronometre.Controls.Add(Me.txtAdresseIp)
        Me.gbChronometre.Controls.Add(Me.lblPortDistant)
        Me.gbChronometre.Controls.Add(Me.numPortDistant)
        Me.gbChronometre.Controls.Add(Me.lblPortLocal)
        Me.gbChronometre.Controls.Add(Me.numPortLocal)
        Me.gbChronometre.Controls.Add(Me.lblProtocole)
        Me.gbChronometre.Controls.Add(Me.cbProtocole)
        Me.gbChronometre.Controls.Add(Me.chkTempsCourseHeureJour)
        Me.gbChronometre.Controls.Add(Me.btTester)
        Me.gbChronometre.Controls.Add(Me.lblCanauxActifs)
        Me.gbChronometre.Controls.Add(Me.dgvCanauxActifs)
        Me.gbChronometre.DoubleBuffered = False
        Me.gbChronometre.Image = My.Resources.Resources.SystemeChronometrage24x24
        Me.gbChronometre.Location = New System.Drawing.Point(12, 12)
        Me.gbChronometre.Name = "gbChronometre"
        Me.gbChronometre.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbChronometre.Size = New System.Drawing.Size(392, 370)
        Me.gbChronometre.TabIndex = 0
        Me.gbChronometre.Text = "gbChronometre"
        Me.gbChronometre.TextColor = System.Drawing.Color.Black
        Me.gbChronometre.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbChronometre.UtiliserGDI = True
        '
        'chkActiver
        '
        Me.chkActiver.Location = New System.Drawing.Point(24, 23)
        Me.chkActiver.Name = "chkActiver"
        Me.chkActiver.Size = New System.Drawing.Size(346, 20)
        Me.chkActiver.TabIndex = 0
        Me.chkActiver.Text = "chkActiver"
        Me.chkActiver.UseVisualStyleBackColor = True
        '
        'rbPortSerie
        '
        Me.rbPortSerie.Location = New System.Drawing.Point(24, 49)
        Me.rbPortSerie.Name = "rbPortSerie"
        Me.rbPortSerie.Size = New System.Drawing.Size(150, 20)
        Me.rbPortSerie.TabIndex = 1
        Me.rbPortSerie.Text = "rbPortSerie"
        Me.rbPortSerie.UseVisualStyleBackColor = True
        '
        'cbPortSerie
        '
        Me.cbPortSerie.Enabled = False
        Me.cbPortSerie.Location = New System.Drawing.Point(180, 48)
        Me.cbPortSerie.Name = "cbPortSerie"
        Me.cbPortSerie.Size = New System.Drawing.Size(190, 21)
        Me.cbPortSerie.TabIndex = 2
        '
        'rbAdresseIp
        '
        Me.rbAdresseIp.Checked = True
        Me.rbAdresseIp.Location = New System.Drawing.Point(24, 76)
        Me.rbAdresseIp.Name = "rbAdresseIp"
        Me.rbAdresseIp.Size = New System.Drawing.Size(150, 20)
        Me.rbAdresseIp.TabIndex = 3
        Me.rbAdresseIp.TabStop = True
        Me.rbAdresseIp.Text = "rbAdresseIp"
        Me.rbAdresseIp.UseVisualStyleBackColor = True
        '
        'txtAdresseIp
        '
        Me.txtAdresseIp.Location = New System.Drawing.Point(180, 75)
        Me.txtAdresseIp.Name = "txtAdresseIp"
        Me.txtAdresseIp.Size = New System.Drawing.Size(190, 20)
        Me.txtAdresseIp.TabIndex = 4
        '
        'lblPortDistant
        '
        Me.lblPortDistant.Location = New System.Drawing.Point(40, 103)
        Me.lblPortDistant.Name = "lblPortDistant"
        Me.lblPortDistant.Size = New System.Drawing.Size(134, 20)
        Me.lblPortDistant.TabIndex = 5
        Me.lblPortDistant.Text = "lblPortDistant"
        '
        'numPortDistant
        '
        Me.numPortDistant.Location = New System.Drawing.Point(180, 101)
        Me.numPortDistant.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPortDistant.Name = "numPortDistant"
        Me.numPortDistant.Size = New System.Drawing.Size(77, 20)
        Me.numPortDistant.TabIndex = 6
        '
        'lblPortLocal
        '
        Me.lblPortLocal.Location = New System.Drawing.Point(40, 129)
        Me.lblPortLocal.Name = "lblPortLocal"
        Me.lblPortLocal.Size = New System.Drawing.Size(134, 20)
        Me.lblPortLocal.TabIndex = 7
        Me.lblPortLocal.Text = "lblPortLocal"
        '
        'numPortLocal
        '
        Me.numPortLocal.Location = New System.Drawing.Point(180, 127)
        Me.numPortLocal.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPortLocal.Name = "numPortLocal"
        Me.numPortLocal.Size = New System.Drawing.Size(77, 20)
        Me.numPortLocal.TabIndex = 8
        '
        'lblProtocole
        '
        Me.lblProtocole.Location = New System.Drawing.Point(24, 155)
        Me.lblProtocole.Name = "lblProtocole"
        Me.lblProtocole.Size = New System.Drawing.Size(150, 20)
        Me.lblProtocole.TabIndex = 9
        Me.lblProtocole.Text = "lblProtocole"
        '
        'cbProtocole
        '
        Me.cbProtocole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProtocole.Location = New System.Drawing.Point(180, 153)
        Me.cbProtocole.Name = "cbProtocole"
        Me.cbProtocole.Size = New System.Drawing.Size(190, 21)
        Me.cbProtocole.TabIndex = 10
        '
        'chkTempsCourseHeureJour
        '
        Me.chkTempsCourseHeureJour.Location = New System.Drawing.Point(24, 180)
        Me.chkTempsCourseHeureJour.Name = "chkTempsCourseHeureJour"
        Me.chkTempsCourseHeureJour.Size = New System.Drawing.Size(346, 20)
        Me.chkTempsCourseHeureJour.TabIndex = 11
        Me.chkTempsCourseHeureJour.Text = "chkTempsCourseHeureJour"
        Me.chkTempsCourseHeureJour.UseVisualStyleBackColor = True
        '
        'btTester
        '
        Me.btTester.Location = New System.Drawing.Point(295, 206)
        Me.btTester.Name = "btTester"
        Me.btTester.Size = New System.Drawing.Size(75, 23)
        Me.btTester.TabIndex = 12
        Me.btTester.Text = "btTester"
        Me.btTester.UseVisualStyleBackColor = True
        '
        'lblCanauxActifs
        '
        Me.lblCanauxActifs.Location = New System.Drawing.Point(24, 240)
        Me.lblCanauxActifs.Name = "lblCanauxActifs"
        Me.lblCanauxActifs.Size = New System.Drawing.Size(150, 20)
        Me.lblCanauxActifs.TabIndex = 13
        Me.lblCanauxActifs.Text = "lblCanauxActifs"
        '
        'dgvCanauxActifs
        '
        Me.dgvCanauxActifs.AllowUserToAddRows = False
        Me.dgvCanauxActifs.AllowUserToDeleteRows = False
        Me.dgvCanauxActifs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCanauxActifs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvCanauxActifs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvCanauxActifs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCanauxActifs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cCanal, Me.cActif})
        Me.dgvCanauxActifs.Location = New System.Drawing.Point(180, 240)
        Me.dgvCanauxActifs.Name = "dgvCanauxActifs"
        Me.dgvCanauxActifs.RowHeadersVisible = False
        Me.dgvCanauxActifs.Size = New System.Drawing.Size(190, 120)
        Me.dgvCanauxActifs.TabIndex = 14
        '
        'cCanal
        '
        Me.cCanal.HeaderText = "cCanal"
        Me.cCanal.Name = "cCanal"
        Me.cCanal.ReadOnly = True
        '
        'cActif
        '
        Me.cActif.HeaderText = "cActif"
        Me.cActif.Name = "cActif"
        '
        'FormChronometre
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.ClientSize = New System.Drawing.Size(416, 429)
        Me.Controls.Add(Me.gbChronometre)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChronometre"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormChronometre"
        Me.gbChronometre.ResumeLayout(False)
        Me.gbChronometre.PerformLayout()
        CType(Me.numPortDistant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPortLocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCanauxActifs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAnnuler As Button
    Friend WithEvents btOK As Button
    Friend WithEvents gbChronometre As Syvivex.Controles.GroupBox
    Friend WithEvents chkActiver As CheckBox
    Friend WithEvents rbPortSerie As RadioButton
    Friend WithEvents cbPortSerie As ComboBox
    Friend WithEvents rbAdresseIp As RadioButton
    Friend WithEvents txtAdresseIp As TextBox
    Friend WithEvents lblPortDistant As Label
    Friend WithEvents numPortDistant As NumericUpDown
    Friend WithEvents lblPortLocal As Label
    Friend WithEvents numPortLocal As NumericUpDown
    Friend WithEvents lblProtocole As Label
    Friend WithEvents cbProtocole As ComboBox
    Friend WithEvents chkTempsCourseHeureJour As CheckBox
    Friend WithEvents btTester As Button
    Friend WithEvents lblCanauxActifs As Label
    Friend WithEvents dgvCanauxActifs As DataGridView
    Friend WithEvents cCanal As DataGridViewTextBoxColumn
    Friend WithEvents cActif As DataGridViewCheckBoxColumn
End Class
