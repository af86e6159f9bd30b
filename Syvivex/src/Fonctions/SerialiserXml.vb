Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Fonctions
Public Class SerialiserXml

    ''' <summary>
    ''' The shorter Ecrire overloads only fill the missing writer settings or attribute overrides
    ''' with Nothing and defer to the four-argument version.
    ''' </summary>
    Public Shared Sub Ecrire(ByVal Fichier As String, ByVal Objet As Object)
        Call Ecrire(Fichier, Objet, Nothing, Nothing)
    End Sub

    Public Shared Sub Ecrire(ByVal Fichier As String, ByVal Objet As Object, ByVal Options As XmlWriterSettings)
        Call Ecrire(Fichier, Objet, Options, Nothing)
    End Sub

    Public Shared Sub Ecrire(ByVal Fichier As String, ByVal Objet As Object, ByVal NouveauxAttributsXml As XmlAttributeOverrides)
        Call Ecrire(Fichier, Objet, Nothing, NouveauxAttributsXml)
    End Sub

    ''' <summary>
    ''' Writes Objet as XML to the file Fichier, using the object's runtime type so that derived
    ''' classes are serialised with their own members. Any failure, including a Nothing Objet whose
    ''' GetType throws, is only logged, so the caller gets no sign that the file is missing or
    ''' incomplete.
    ''' </summary>
    Public Shared Sub Ecrire(ByVal Fichier As String, ByVal Objet As Object, ByVal Options As XmlWriterSettings, ByVal NouveauxAttributsXml As XmlAttributeOverrides)
        Dim _XmlSerialiser As XmlSerializer
        Dim _XMLWriter As XmlWriter = Nothing
        Try
            _XmlSerialiser = New XmlSerializer(Objet.GetType, NouveauxAttributsXml)
            Dim _Namespace As New XmlSerializerNamespaces()
            ' An empty prefix mapped to an empty namespace keeps XmlSerializer from adding the xsi
            ' and xsd namespace declarations to the root element.
            _Namespace.Add("", "")
            ' Without caller settings the file is indented. Settings that are passed in are used
            ' exactly as given, including their indentation.
            If Options Is Nothing Then
                Options = New XmlWriterSettings()
                Options.Indent = True
            End If
            _XMLWriter = XmlWriter.Create(Fichier, Options)
            _XmlSerialiser.Serialize(_XMLWriter, Objet, _Namespace)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
        Finally
            ' Closing the writer flushes its buffer to the file and frees the handle, on failure
            ' as well as on success.
            If _XMLWriter IsNot Nothing Then _XMLWriter.Close()
        End Try
    End Sub

    Public Shared Function Ecrire(ByVal Objet As Object) As Byte()
        Return Ecrire(Objet, Nothing, Nothing)
    End Function

    Public Shared Function Ecrire(ByVal Objet As Object, ByVal Options As XmlWriterSettings) As Byte()
        Return Ecrire(Objet, Options, Nothing)
    End Function

    Public Shared Function Ecrire(ByVal Objet As Object, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Byte()
        Return Ecrire(Objet, Nothing, NouveauxAttributsXml)
    End Function

    ''' <summary>
    ''' Performs the same serialisation into memory and returns the bytes, or Nothing on failure.
    ''' Unlike the file version, a Nothing Options is handed to XmlWriter.Create as it is, which
    ''' uses default settings, so the output is not indented.
    ''' </summary>
    Public Shared Function Ecrire(ByVal Objet As Object, ByVal Options As XmlWriterSettings, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Byte()
        Dim _XmlSerialiser As XmlSerializer
        Dim _Stream As MemoryStream = Nothing
        Dim _XMLWriter As XmlWriter = Nothing
        Try
            _XmlSerialiser = New XmlSerializer(Objet.GetType, NouveauxAttributsXml)
            Dim _Namespace As New XmlSerializerNamespaces()
            _Namespace.Add("", "")
            _Stream = New MemoryStream()
            _XMLWriter = XmlWriter.Create(_Stream, Options)
            _XmlSerialiser.Serialize(_XMLWriter, Objet, _Namespace)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            ' Nothing rather than no stream or the bytes written before the failure.
            Return Nothing
        Finally
            ' The writer is closed first so that its buffered XML reaches the stream while the
            ' stream is still open. The reverse order would leave the writer flushing into a
            ' closed stream.
            If _XMLWriter IsNot Nothing Then _XMLWriter.Close()
            If _Stream IsNot Nothing Then _Stream.Close()
        End Try
        ' ToArray on a closed MemoryStream still returns its content.
        Return _Stream.ToArray
    End Function

    ''' <summary>
    ''' The shorter Lire overloads pass Nothing for the reader settings and/or attribute overrides
    ''' and defer to the four-argument versions.
    ''' </summary>
    Public Shared Function Lire(ByVal Fichier As String, ByVal TypeObjet As Type) As Object
        Return Lire(Fichier, TypeObjet, Nothing, Nothing)
    End Function

    Public Shared Function Lire(ByVal Fichier As String, ByVal TypeObjet As Type, ByVal Options As XmlReaderSettings) As Object
        Return Lire(Fichier, TypeObjet, Options, Nothing)
    End Function

    Public Shared Function Lire(ByVal Fichier As String, ByVal TypeObjet As Type, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Object
        Return Lire(Fichier, TypeObjet, Nothing, NouveauxAttributsXml)
    End Function

    ''' <summary>
    ''' Deserialises the file Fichier into an instance of TypeObjet, which must match the root
    ''' element and any overrides used when the file was written. It returns Nothing when the file
    ''' does not exist or reading fails, and the error is logged, not thrown, so the caller must
    ''' check for Nothing before casting the result.
    ''' </summary>
    Public Shared Function Lire(ByVal Fichier As String, ByVal TypeObjet As Type, ByVal Options As XmlReaderSettings, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Object
        Dim _Objet As Object = Nothing
        Dim _XMLSerialiser As XmlSerializer
        Dim _XmlReader As XmlReader = Nothing
        Dim _Stream As FileStream = Nothing
        If File.Exists(Fichier) = True Then
            Try
                _XMLSerialiser = New XmlSerializer(TypeObjet, NouveauxAttributsXml)
                _Stream = New FileStream(Fichier, FileMode.Open, FileAccess.Read)
                _XmlReader = XmlReader.Create(_Stream, Options)
                _Objet = _XMLSerialiser.Deserialize(_XmlReader)
            Catch ex As Exception
                Call TraceApp.Ecrire(ex)
            Finally
                If _XmlReader IsNot Nothing Then _XmlReader.Close()
                If _Stream IsNot Nothing Then _Stream.Close()
            End Try
        End If
        Return _Objet
    End Function

    Public Shared Function Lire(ByVal Octets() As Byte, ByVal TypeObjet As Type) As Object
        Return Lire(Octets, TypeObjet, Nothing, Nothing)
    End Function

    Public Shared Function Lire(ByVal Octets() As Byte, ByVal TypeObjet As Type, ByVal Options As XmlReaderSettings) As Object
        Return Lire(Octets, TypeObjet, Options, Nothing)
    End Function

    Public Shared Function Lire(ByVal Octets() As Byte, ByVal TypeObjet As Type, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Object
        Return Lire(Octets, TypeObjet, Nothing, NouveauxAttributsXml)
    End Function

    ''' <summary>
    ''' Works the same way as the file version, but over a byte array such as one returned by
    ''' Ecrire(Objet). A Nothing array makes the MemoryStream constructor throw, and like any other
    ''' failure it is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function Lire(ByVal Octets() As Byte, ByVal TypeObjet As Type, ByVal Options As XmlReaderSettings, ByVal NouveauxAttributsXml As XmlAttributeOverrides) As Object
        Dim _Objet As Object = Nothing
        Dim _XMLSerialiser As XmlSerializer
        Dim _Stream As MemoryStream = Nothing
        Dim _XmlReader As XmlReader = Nothing
        Try
            _XMLSerialiser = New XmlSerializer(TypeObjet, NouveauxAttributsXml)
            _Stream = New MemoryStream(Octets)
            _XmlReader = XmlReader.Create(_Stream, Options)
            _Objet = _XMLSerialiser.Deserialize(_XmlReader)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
        Finally
            If _XmlReader IsNot Nothing Then _XmlReader.Close()
            If _Stream IsNot Nothing Then _Stream.Close()
        End Try
        Return _Objet
    End Function
End Class
End Namespace
