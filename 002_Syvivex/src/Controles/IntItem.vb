Namespace Controles
''' <summary>
''' Élément de liste déroulante.
''' </summary>
Public Class IntItem

End Class
End Namespace
