<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormAPropos
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblNom = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblSociete = New System.Windows.Forms.Label()
        Me.lblInformationsDongle = New System.Windows.Forms.Label()
        Me.lblLicence = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.TimerFermeture = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblNom
        '
        Me.lblNom.AutoSize = True
        Me.lblNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(12, 12)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(60, 24)
        Me.lblNom.TabIndex = 0
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(14, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(42, 13)
        Me.lblVersion.TabIndex = 1
        '
        'lblSociete
        '
        Me.lblSociete.AutoSize = True
        Me.lblSociete.Location = New System.Drawing.Point(14, 70)
        Me.lblSociete.Name = "lblSociete"
        Me.lblSociete.Size = New System.Drawing.Size(42, 13)
        Me.lblSociete.TabIndex = 2
        '
        'lblInformationsDongle
        '
        Me.lblInformationsDongle.AutoSize = True
        Me.lblInformationsDongle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformationsDongle.Location = New System.Drawing.Point(14, 102)
        Me.lblInformationsDongle.Name = "lblInformationsDongle"
        Me.lblInformationsDongle.Size = New System.Drawing.Size(42, 13)
        Me.lblInformationsDongle.TabIndex = 3
        '
        'lblLicence
        '
        Me.lblLicence.AutoSize = True
        Me.lblLicence.Location = New System.Drawing.Point(14, 124)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(42, 13)
        Me.lblLicence.TabIndex = 4
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(277, 156)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 5
        '
        'TimerFermeture
        '
        Me.TimerFermeture.Interval = 3000
        '
        'FormAPropos
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btOK
        Me.ClientSize = New System.Drawing.Size(364, 191)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.lblLicence)
        Me.Controls.Add(Me.lblInformationsDongle)
        Me.Controls.Add(Me.lblSociete)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblNom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAPropos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblSociete As System.Windows.Forms.Label
    Friend WithEvents lblInformationsDongle As System.Windows.Forms.Label
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents TimerFermeture As System.Windows.Forms.Timer
End Class
