Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Namespace Fonctions
Public Class Systeme

    ''' <summary>Détermine si le process est en 64 bits (x64) ou pas (Win32)</summary>
    Public Shared Function EstProcess64bits() As Boolean
        If IntPtr.Size = 8 Then ' Vérifie la taille d'un type IntPtr
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>Détermine si le système est en 64 bits (x64) ou pas (Win32)</summary>
    Public Shared Function EstSysteme64bits() As Boolean
        Dim _IsOs64Bit As Boolean = False
        If (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor >= 1) OrElse Environment.OSVersion.Version.Major >= 6 Then
            Dim _Process As Process = Process.GetCurrentProcess()
            If API.IsWow64Process(_Process.Handle, _IsOs64Bit) = False Then
                _IsOs64Bit = False
            End If
        End If
        Return (_IsOs64Bit Or EstProcess64bits())
    End Function

    ''' <summary>Retourne tous les process suivant un filtre</summary>
    Public Shared Function ObtenirProcess(ByVal Filtre As String) As String()
        Dim _Tous_Process() As Process = Process.GetProcesses
        Dim _Lst_Process As New List(Of String)
        For Each _Process As Process In _Tous_Process
            If (_Process.ProcessName.IndexOf(Filtre, StringComparison.OrdinalIgnoreCase) <> -1) Then
                _Lst_Process.Add(_Process.ProcessName)
            End If
        Next
        ObtenirProcess = _Lst_Process.ToArray
    End Function

    Enum EnumTypeCarteReseau
        ''' <summary>Toutes les cartes</summary>
        Toutes = 0
        Ethernet = 1
        WiFi = 2
    End Enum

    ''' <summary>
    ''' Adresses IPv4 des interfaces réseau actives (Ethernet et/ou WiFi)
    ''' suivant le type de carte demandé
    ''' </summary>
    Public Shared Function ObtenirAdressesIP(ByVal TypeCarteReseau As EnumTypeCarteReseau, ByVal PremiereParInterface As Boolean) As System.Net.IPAddress()
        Dim _Lst_IP As New List(Of IPAddress)
        Dim _NetWorkInterface As NetworkInterface()
        Dim _NI As Integer
        Dim _IP As Integer
        _NetWorkInterface = NetworkInterface.GetAllNetworkInterfaces
        For _NI = 0 To _NetWorkInterface.Length - 1
            ' Vérification que la carte doit être prise en compte
            ' à savoir son type (Ethernet, WiFi ou autre (Tous)
            If _NetWorkInterface(_NI).NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet Then
                Select Case TypeCarteReseau
                    Case EnumTypeCarteReseau.Toutes
                    Case EnumTypeCarteReseau.Ethernet
                        Exit Select
                    Case Else
                        Continue For
                End Select
            ElseIf _NetWorkInterface(_NI).NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Wireless80211 Then
                If Not (TypeCarteReseau = EnumTypeCarteReseau.WiFi OrElse TypeCarteReseau = EnumTypeCarteReseau.Toutes) Then
                    Continue For
                End If
            Else
                Continue For
            End If
            ' Vérification que l'interface soit Up
            If _NetWorkInterface(_NI).OperationalStatus = OperationalStatus.Up Then
                For _IP = 0 To _NetWorkInterface(_NI).GetIPProperties.UnicastAddresses.Count - 1
                    If _NetWorkInterface(_NI).GetIPProperties.UnicastAddresses(_IP).Address.AddressFamily = AddressFamily.InterNetwork Then
                        If Not _NetWorkInterface(_NI).GetIPProperties.UnicastAddresses(_IP).Address.ToString.StartsWith("169.254") Then
                            _Lst_IP.Add(_NetWorkInterface(_NI).GetIPProperties.UnicastAddresses(_IP).Address)
                            If PremiereParInterface Then
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ObtenirAdressesIP = _Lst_IP.ToArray
    End Function

    ''' <summary>
    ''' Obtient le GUID de la machine
    ''' </summary>
    Public Shared Function GetMachineGuid() As String
        Try
            Dim registryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
            registryKey = registryKey.OpenSubKey("SOFTWARE\Microsoft\Cryptography")
            If registryKey IsNot Nothing Then
                Dim mg = registryKey.GetValue("MachineGuid")
                If mg IsNot Nothing Then Return mg.ToString()
            End If
            ' Sur les environnements x32, la clé est stockée dans la section "SOFTWARE\Wow6432Node" du registre
        Catch ex As Exception
        End Try
        Try
            Dim registryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32)
            registryKey = registryKey.OpenSubKey("SOFTWARE\Microsoft\Cryptography")
            If registryKey IsNot Nothing Then
                Dim mg = registryKey.GetValue("MachineGuid")
                If mg IsNot Nothing Then Return mg.ToString()
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

End Class
End Namespace
