''' <summary>
''' Shared form helpers: one removes a form's background image, the other returns NomDongle or, when
''' it is empty, the localized demonstration-version text.
''' </summary>
Module ModuleCommun
    Friend Sub AppliquerModele(ByVal frm As Form)
        frm.BackgroundImage = Nothing
    End Sub

    Friend Function LireNomDongle() As String
        Return If(NomDongle <> "", NomDongle, My.Resources.lang.VersionDemonstration)
    End Function
End Module
