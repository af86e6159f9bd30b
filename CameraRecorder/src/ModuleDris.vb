' Calls a native protection-check library by filling a packed request structure and passing it to
' the 32-bit or 64-bit export. Verifier, LireDonnees and EcrireDonnees follow the same sequence:
' fill the request with random bytes, set the header bytes, size, function code and flags, then
' call. If the call returns 0 but the returned sdsn field does not equal &H2B4F, they return -1;
' otherwise they return the call's own result. Verifier works on the shared Dris and updates
' NomDongle. The other helpers convert between the structure, byte arrays and strings.
Imports System.Text
Imports System.Runtime.InteropServices

Module ModuleDris
    ''' <summary>
    ''' Shared request and result of the last Verifier call.
    ''' </summary>
    Friend Dris As StructDris
    ''' <summary>
    ''' Text read from the data area by Verifier(True). Any failed Verifier call resets it to empty.
    ''' </summary>
    Friend NomDongle As String = ""

    ''' <summary>
    ''' Each library exports the same entry names. Only the library that matches the process bitness
    ''' can be loaded.
    ''' </summary>
    Public Declare Function DDProtCheck32 Lib "dpwin32.dll" Alias "DDProtCheck" (ByRef mydris As StructDris, ByVal data() As Byte) As Integer
    Public Declare Function DDProtCheck64 Lib "dpwin64.dll" Alias "DDProtCheck" (ByRef mydris As StructDris, ByVal data() As Byte) As Integer
    Public Declare Function DDGetNetUserList32 Lib "dpwin32.dll" Alias "DDGetNetUserList" (ByVal licence_name As String, ByRef num_net_users As Integer, ByVal nu_info_bytes() As Byte, ByVal num_info_structs As Integer, ByRef extended_error As Integer) As Integer
    Public Declare Function DDGetNetUserList64 Lib "dpwin64.dll" Alias "DDGetNetUserList" (ByVal licence_name As String, ByRef num_net_users As Integer, ByVal nu_info_bytes() As Byte, ByVal num_info_structs As Integer, ByRef extended_error As Integer) As Integer
    ''' <summary>
    ''' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one.
    ''' </summary>
    Public Function DDProtCheck(ByRef mydris As StructDris, ByVal data() As Byte) As Integer
        If IntPtr.Size = 4 Then
            Return DDProtCheck32(mydris, data)
        Else
            Return DDProtCheck64(mydris, data)
        End If
    End Function
    ''' <summary>
    ''' The library writes the records into one flat byte buffer. Each record is then copied out,
    ''' pinned and marshalled into NU_INFO. nu_info_array must already hold at least the number of
    ''' users returned, because it is indexed without resizing.
    ''' </summary>
    Public Function DDGetNetUserList(ByVal licence_name As String, ByRef num_net_users As Integer, ByRef nu_info_array() As NU_INFO, ByVal num_info_structs As Integer, ByRef extended_error As Integer) As Integer
        Dim result As Integer
        Dim j As Integer
        Dim exampleobject As NU_INFO = Nothing
        ' A VB array bound is an upper index, so the buffer is one byte longer than the records
        ' need.
        Dim dllbuffer(num_info_structs * Marshal.SizeOf(exampleobject)) As Byte
        Dim singlebuffer(Marshal.SizeOf(exampleobject)) As Byte
        Dim h As GCHandle
        If IntPtr.Size = 4 Then
            result = DDGetNetUserList32(licence_name, num_net_users, dllbuffer, num_info_structs, extended_error)
        Else
            result = DDGetNetUserList64(licence_name, num_net_users, dllbuffer, num_info_structs, extended_error)
        End If
        For j = 0 To num_net_users - 1
            nu_info_array(j) = Nothing
            Array.Copy(dllbuffer, j * (Marshal.SizeOf(exampleobject.GetType)), singlebuffer, 0, Marshal.SizeOf(exampleobject.GetType))
            ' Pinning keeps the buffer's address fixed during PtrToStructure. The handle is
            ' released on every pass.
            h = GCHandle.Alloc(singlebuffer, GCHandleType.Pinned)
            nu_info_array(j) = CType(Marshal.PtrToStructure(h.AddrOfPinnedObject, exampleobject.GetType), NU_INFO)
            h.Free()
        Next
        Return result
    End Function

    ''' <summary>
    ''' Writes the name as ASCII followed by a zero byte. Although the structure is passed ByVal,
    ''' the field holds an array reference, so the caller's array is changed. Names must be at most
    ''' 255 bytes so the terminator fits.
    ''' </summary>
    Public Sub SetAltLicenceName(ByVal mydris As StructDris, ByVal altlicencename As String)
        Dim i As Integer
        Dim j As Integer
        Dim asciiencoding As New System.Text.ASCIIEncoding
        Dim byteArray() As Byte
        byteArray = asciiencoding.GetBytes(altlicencename)
        j = asciiencoding.GetByteCount(altlicencename)
        For i = 0 To j - 1
            mydris._alt_licence_name(i) = byteArray(i)
        Next
        mydris._alt_licence_name(j) = 0
    End Sub

    ''' <summary>
    ''' Stops at the first zero byte. If there is none, the loop ends with pos at 12, so all 12
    ''' bytes are decoded. For example, "AB" followed by a zero gives pos 2.
    ''' </summary>
    Public Function GetProductCode(ByVal mydris As StructDris) As String
        Dim pos As Integer
        For pos = 0 To 11
            If mydris._prodcode(pos) = 0 Then
                Exit For
            End If
        Next
        Return System.Text.Encoding.ASCII.GetString(mydris._prodcode, 0, pos)
    End Function

    ''' <summary>
    ''' Same scan as GetProductCode over the 128-byte field.
    ''' </summary>
    Public Function GetFDDrive(ByVal mydris As StructDris) As String
        Dim pos As Integer
        For pos = 0 To 127
            If mydris._fd_drive(pos) = 0 Then
                Exit For
            End If
        Next
        Return System.Text.Encoding.ASCII.GetString(mydris._fd_drive, 0, pos)
    End Function

    ''' <summary>
    ''' Pins a boxed copy of value and copies its 4 bytes into data in machine byte order,
    ''' little-endian on x86 and x64.
    ''' </summary>
    Public Sub Set4Bytes(ByVal data() As Byte, ByVal index As Integer, ByVal value As Integer)
        Dim h As GCHandle
        h = GCHandle.Alloc(value, GCHandleType.Pinned)
        Marshal.Copy(h.AddrOfPinnedObject, data, index, 4)
        h.Free()
    End Sub

    ''' <summary>
    ''' data must hold at least Marshal.SizeOf(StructDris) bytes. False means the previous contents
    ''' of data are not freed first.
    ''' </summary>
    Public Sub DrisToByteArray(ByVal mydris As StructDris, ByVal data() As Byte)
        Dim h As GCHandle
        h = GCHandle.Alloc(data, GCHandleType.Pinned)
        Marshal.StructureToPtr(mydris, h.AddrOfPinnedObject, False)
        h.Free()
    End Sub

    ''' <summary>
    ''' Builds a fresh structure from the bytes, including newly allocated inline arrays.
    ''' </summary>
    Public Sub ByteArrayToDris(ByVal data() As Byte, ByRef mydris As StructDris)
        Dim h As GCHandle
        h = GCHandle.Alloc(data, GCHandleType.Pinned)
        mydris = CType(Marshal.PtrToStructure(h.AddrOfPinnedObject, mydris.GetType), StructDris)
        h.Free()
    End Sub

    ''' <summary>
    ''' Every byte, arrays included, starts out random. Callers then set only the fields the call
    ''' needs.
    ''' </summary>
    Public Sub RandomSet(ByRef mydris As StructDris)
        Dim data(Marshal.SizeOf(mydris) - 1) As Byte
        Dim rsource As New Random
        rsource.NextBytes(data)
        ByteArrayToDris(data, mydris)
    End Sub

    ''' <summary>
    ''' Values for myfunction.
    ''' </summary>
    Public Const PROTECTION_CHECK As Integer = 1
    Public Const EXECUTE_ALGORITHM As Integer = 2
    Public Const WRITE_DATA_AREA As Integer = 3
    Public Const READ_DATA_AREA As Integer = 4

    Public Const ENCRYPT_USER_DATA As Integer = 5
    Public Const DECRYPT_USER_DATA As Integer = 6
    Public Const FAST_PRESENCE_CHECK As Integer = 7
    Public Const STOP_NET_USER As Integer = 8

    ''' <summary>
    ''' Bit flags combined with Or into the flags field.
    ''' </summary>
    Public Const DEC_ONE_EXEC As Integer = 1
    Public Const DEC_MANY_EXECS As Integer = 2
    Public Const START_NET_USER As Integer = 4
    Public Const USE_FUNCTION_ARGUMENT As Integer = 16
    Public Const CHECK_LOCAL_FIRST As Integer = 32
    Public Const CHECK_NETWORK_FIRST As Integer = 64
    Public Const USE_ALT_LICENCE_NAME As Integer = 128
    Public Const DONT_SET_MAXDAYS_EXPIRY As Integer = 256
    Public Const MATCH_DONGLE_NUMBER As Integer = 512
    Public Const DONT_RETURN_FD_DRIVE As Integer = 1024

    ''' <summary>
    ''' 256 + 50 + 256 + 16 = 578, the byte length of one NU_INFO record.
    ''' </summary>
    Public Const NU_INFO_SIZE As Integer = 578

    ''' <summary>
    ''' Pack 1 removes padding. DoNotUse is 4 bytes in a 32-bit process and 8 in a 64-bit one, so
    ''' the size field is filled from Marshal.SizeOf at run time.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure StructDris
        Public header1 As Byte
        Public header2 As Byte
        Public header3 As Byte
        Public header4 As Byte
        Public size As Integer
        Public seed1 As Integer
        Public seed2 As Integer
        Public myfunction As Integer
        Public flags As Integer
        Public execs_decrement As UInteger
        Public data_crypt_key_num As Integer
        Public rw_offset As Integer
        Public rw_length As Integer
        Public DoNotUse As IntPtr
        ''' <summary>
        ''' MarshalAs makes the array inline with a fixed length; VBFixedArray gives the same length
        ''' to VB file I/O.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)> <VBFixedArray(256)> Public _alt_licence_name() As Byte
        Public var_a As Integer
        Public var_b As Integer
        Public var_c As Integer
        Public var_d As Integer
        Public var_e As Integer
        Public var_f As Integer
        Public var_g As Integer
        Public var_h As Integer
        Public alg_number As Integer
        Public ret_code As Integer
        Public ext_err As Integer
        Public type As Integer
        Public model As Integer
        Public sdsn As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> <VBFixedArray(12)> Public _prodcode() As Byte
        Public dongle_number As UInteger
        Public update_number As Integer
        Public data_area_size As UInteger
        Public max_alg_num As Integer
        Public execs As Integer
        Public exp_day As Integer
        Public exp_month As Integer
        Public exp_year As Integer
        Public features As UInteger
        Public net_users As Integer
        Public alg_answer As Integer
        Public fd_capacity As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> <VBFixedArray(128)> Public _fd_drive() As Byte
        Public swkey_type As Integer
        Public swkey_exp_day As Integer
        Public swkey_exp_month As Integer
        Public swkey_exp_year As Integer
    End Structure

    ''' <summary>
    ''' With the default ANSI character set, each string takes SizeConst bytes inline, so one record
    ''' spans NU_INFO_SIZE bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure NU_INFO
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> <VBFixedString(256)> Public LicenceName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=50)> <VBFixedString(50)> Public UserName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> <VBFixedString(256)> Public ComputerName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> <VBFixedString(16)> Public IPAddress As String
    End Structure

    ''' <summary>
    ''' With False, runs a protection check. With True, also reads the first 256 bytes of the data
    ''' area and stores them in NomDongle. Both use the assembly name as the alternate licence name.
    ''' </summary>
    Public Function Verifier(ByVal LireNomDongle As Boolean) As Integer
        Dim Resultat As Integer
        Dim Buffer() As Byte
        Dim Index As Integer

        RandomSet(Dris)

        Dris.header1 = 68
        Dris.header2 = 82
        Dris.header3 = 73
        Dris.header4 = 83

        Dris.size = Marshal.SizeOf(Dris)

        If LireNomDongle = False Then
            Buffer = Nothing
            Dris.myfunction = PROTECTION_CHECK
            Dris.flags = USE_ALT_LICENCE_NAME Or DEC_ONE_EXEC
        Else
            ' DONT_SET_MAXDAYS_EXPIRY is 256, so this bound yields 256 bytes, matching rw_length.
            ReDim Buffer(DONT_SET_MAXDAYS_EXPIRY - 1)
            Dris.myfunction = READ_DATA_AREA
            Dris.flags = USE_ALT_LICENCE_NAME Or USE_FUNCTION_ARGUMENT Or DEC_ONE_EXEC
            Dris.rw_offset = 0
            Dris.rw_length = 256
        End If

        SetAltLicenceName(Dris, My.Application.Info.AssemblyName)

        Resultat = DDProtCheck32(Dris, Buffer)

        ' A successful call with an unexpected sdsn becomes -1.
        If Resultat = 0 AndAlso Dris.sdsn <> &H2B4F Then
            Return -1
        Else
            If Resultat = 0 Then
                If Buffer IsNot Nothing Then
                    ' The name ends at the first zero byte, or spans the whole buffer if there is
                    ' none, and is decoded as UTF-8.
                    Index = Array.IndexOf(Buffer, CType(0, Byte))

                    If Index = -1 Then
                        NomDongle = Encoding.UTF8.GetString(Buffer)
                    Else
                        NomDongle = Encoding.UTF8.GetString(Buffer, 0, Index)
                    End If
                End If
            Else
                ' After a successful call in check-only mode, NomDongle keeps its previous value.
                NomDongle = ""
            End If

            Return Resultat
        End If
    End Function

    ''' <summary>
    ''' Reads Octets.Length bytes starting at Offset into Octets. It uses a local structure, so Dris
    ''' is left unchanged, and it does not set the alternate licence name.
    ''' </summary>
    Public Function LireDonnees(ByVal Offset As Integer, ByVal Octets() As Byte) As Integer
        Dim Resultat As Integer
        Dim DataDris As StructDris

        RandomSet(DataDris)

        DataDris.header1 = 68
        DataDris.header2 = 82
        DataDris.header3 = 73
        DataDris.header4 = 83

        DataDris.size = Marshal.SizeOf(DataDris)

        DataDris.myfunction = READ_DATA_AREA
        DataDris.flags = USE_FUNCTION_ARGUMENT
        DataDris.rw_offset = Offset
        DataDris.rw_length = Octets.Length

        Resultat = DDProtCheck(DataDris, Octets)

        If Resultat = 0 AndAlso DataDris.sdsn <> &H2B4F Then
            Return -1
        Else
            Return Resultat
        End If
    End Function

    ''' <summary>
    ''' Mirror of LireDonnees that writes the bytes of Octets to the data area at Offset.
    ''' </summary>
    Public Function EcrireDonnees(ByVal Offset As Integer, ByVal Octets() As Byte) As Integer
        Dim Resultat As Integer
        Dim DataDris As StructDris

        RandomSet(DataDris)

        DataDris.header1 = 68
        DataDris.header2 = 82
        DataDris.header3 = 73
        DataDris.header4 = 83

        DataDris.size = Marshal.SizeOf(DataDris)

        DataDris.myfunction = WRITE_DATA_AREA
        DataDris.flags = USE_FUNCTION_ARGUMENT
        DataDris.rw_offset = Offset
        DataDris.rw_length = Octets.Length

        Resultat = DDProtCheck(DataDris, Octets)
        If Resultat = 0 AndAlso DataDris.sdsn <> &H2B4F Then
            Return -1
        Else
            Return Resultat
        End If
    End Function
End Module
