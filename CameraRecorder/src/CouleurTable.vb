''' <summary>
''' Makes checked tool strip buttons use the same gradient as pressed ones, by returning the base
''' table's pressed-state begin and end colors.
''' </summary>
Public Class CouleurTable
    Inherits ProfessionalColorTable

    Public Overrides ReadOnly Property ButtonCheckedGradientBegin As Color
        Get
            Return MyBase.ButtonPressedGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientEnd As Color
        Get
            Return MyBase.ButtonPressedGradientEnd
        End Get
    End Property
End Class
