Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Fonctions
Public Class SerialiserBinary
    ''' <summary>
    ''' Serialises Objet into the file NomFichier, which FileMode.Create creates or empties first,
    ''' so an earlier save under that name is lost even when serialisation then fails.
    ''' </summary>
    Public Shared Sub Ecrire(ByVal NomFichier As String, ByVal Objet As Object)
        Dim _Binary As BinaryFormatter = Nothing
        Dim _Stream As FileStream = Nothing
        Try
            _Binary = New BinaryFormatter()
            _Stream = New FileStream(NomFichier, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            _Binary.Serialize(_Stream, Objet)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            ' The file may be cut short: the caller must know that the save failed.
            Throw
        Finally
            ' Runs on success and failure alike, so the file handle is released before the
            ' exception reaches the caller.
            If _Stream IsNot Nothing Then _Stream.Close()
        End Try
    End Sub

    Public Shared Function Ecrire(ByVal Objet As Object) As Byte()
        Dim _Binary As BinaryFormatter = Nothing
        Dim _Stream As MemoryStream = Nothing
        Try
            _Binary = New BinaryFormatter()
            _Stream = New MemoryStream()
            _Binary.Serialize(_Stream, Objet)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            ' Nothing rather than the bytes written before the failure.
            Return Nothing
        Finally
            If _Stream IsNot Nothing Then _Stream.Close()
        End Try
        ' MemoryStream.ToArray still returns the written bytes after the stream has been closed in
        ' Finally.
        Return _Stream.ToArray
    End Function

    ''' <summary>
    ''' Returns Nothing when the file does not exist or cannot be deserialised. Unlike the file
    ''' Ecrire, errors are logged and not thrown, so the caller cannot tell a missing file from a
    ''' corrupt one.
    ''' </summary>
    Public Shared Function Lire(ByVal NomFichier As String) As Object
        Dim _Objet As Object = Nothing
        Dim _Binary As BinaryFormatter
        Dim _Stream As FileStream = Nothing
        If File.Exists(NomFichier) = True Then
            Try
                _Binary = New BinaryFormatter()
                _Stream = New FileStream(NomFichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                _Objet = _Binary.Deserialize(_Stream)
            Catch ex As Exception
                Call TraceApp.Ecrire(ex)
            Finally
                If _Stream IsNot Nothing Then _Stream.Close()
            End Try
        End If
        Return _Objet
    End Function

    ''' <summary>
    ''' A Nothing or malformed array makes the constructor or Deserialize throw; the error is logged
    ''' and Nothing is returned.
    ''' </summary>
    Public Shared Function Lire(ByVal Octets() As Byte) As Object
        Dim _Objet As Object = Nothing
        Dim _Binary As BinaryFormatter
        Dim _Stream As MemoryStream = Nothing
        Try
            _Binary = New BinaryFormatter()
            _Stream = New MemoryStream(Octets)
            _Objet = _Binary.Deserialize(_Stream)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
        End Try
        Return _Objet
    End Function
End Class
End Namespace
