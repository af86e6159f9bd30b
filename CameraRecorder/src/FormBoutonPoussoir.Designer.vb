<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBoutonPoussoir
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
        Me.gbBoutonPoussoir = New Syvivex.Controles.GroupBox()
        Me.chkActiver = New System.Windows.Forms.CheckBox()
        Me.lblPortSerie = New System.Windows.Forms.Label()
        Me.cbPortSerie = New System.Windows.Forms.ComboBox()
        Me.btTester = New System.Windows.Forms.Button()
        Me.gbBoutonPoussoir.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btAnnuler.Location = New System.Drawing.Point(329, 105)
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
        Me.btOK.Location = New System.Drawing.Point(248, 105)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'gbBoutonPoussoir
        '
        Me.gbBoutonPoussoir.BackColor = System.Drawing.Color.Transparent
        Me.gbBoutonPoussoir.Controls.Add(Me.chkActiver)
        Me.gbBoutonPoussoir.Controls.Add(Me.lblPortSerie)
        Me.gbBoutonPoussoir.Controls.Add(Me.cbPortSerie)
        Me.gbBoutonPoussoir.Controls.Add(Me.btTester)
        Me.gbBoutonPoussoir.DoubleBuffered = False
        Me.gbBoutonPoussoir.Image = My.Resources.Resources.Joystick24x24
        Me.gbBoutonPoussoir.Location = New System.Drawing.Point(12, 12)
        Me.gbBoutonPoussoir.Name = "gbBoutonPoussoir"
        Me.gbBoutonPoussoir.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbBoutonPoussoir.Size = New System.Drawing.Size(392, 87)
        Me.gbBoutonPoussoir.TabIndex = 0
        Me.gbBoutonPoussoir.Text = "gbBoutonPoussoir"
        Me.gbBoutonPoussoir.TextColor = System.Drawing.Color.Black
        Me.gbBoutonPoussoir.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBoutonPoussoir.UtiliserGDI = True
        '
        'chkActiver
        '
        Me.chkActiver.Location = New System.Drawing.Point(24, 23)
        Me.chkActiver.Name = "chkActiver"
        Me.chkActiver.Size = New System.Drawing.Size(245, 17)
        Me.chkActiver.TabIndex = 0
        Me.chkActiver.Text = "chkActiver"
        Me.chkActiver.UseVisualStyleBackColor = True
        '
        'lblPortSerie
        '
        Me.lblPortSerie.Location = New System.Drawing.Point(24, 55)
        Me.lblPortSerie.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPortSerie.Name = "lblPortSerie"
        Me.lblPortSerie.Size = New System.Drawing.Size(90, 13)
        Me.lblPortSerie.TabIndex = 3
        Me.lblPortSerie.Text = "lblPortSerie"
        '
        'cbPortSerie
        '
        Me.cbPortSerie.Location = New System.Drawing.Point(120, 52)
        Me.cbPortSerie.Name = "cbPortSerie"
        Me.cbPortSerie.Size = New System.Drawing.Size(170, 21)
        Me.cbPortSerie.TabIndex = 1
        '
        'btTester
        '
        Me.btTester.Location = New System.Drawing.Point(296, 51)
        Me.btTester.Name = "btTester"
        Me.btTester.Size = New System.Drawing.Size(75, 23)
        Me.btTester.TabIndex = 2
        Me.btTester.Text = "btTester"
        Me.btTester.UseVisualStyleBackColor = True
        '
        'FormBoutonPoussoir
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.ClientSize = New System.Drawing.Size(416, 140)
        Me.Controls.Add(Me.gbBoutonPoussoir)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBoutonPoussoir"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormBoutonPoussoir"
        Me.gbBoutonPoussoir.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAnnuler As Button
    Friend WithEvents btOK As Button
    Friend WithEvents gbBoutonPoussoir As Syvivex.Controles.GroupBox
    Friend WithEvents chkActiver As CheckBox
    Friend WithEvents lblPortSerie As Label
    Friend WithEvents cbPortSerie As ComboBox
    Friend WithEvents btTester As Button
End Class
