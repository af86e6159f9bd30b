' Runs as a post-install step. For each installer parameter whose key starts with APP, it replaces
' that program's Windows firewall rules with inbound and outbound allow rules. It then removes the
' "MyDecoder" service and its Common Files folder. When APP9 is given, it writes the embedded
' decoder program to that path and registers and starts it as an auto-start service. One Process
' object is reused for every netsh and sc call by changing its arguments and waiting for exit, so
' the commands run strictly in order. TraceApp writes time-stamped lines, filtered by a trace
' switch, to a daily file.
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Diagnostics
Imports System.Windows.Forms

<RunInstaller(True)>
Public Class Installer
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()

        ' Hooking AfterInstall in the constructor makes the handler run once the installer
        ' finishes its install phase.
        AddHandler AfterInstall, AddressOf Installer_AfterInstall
    End Sub

    ''' <summary>
    ''' Écrit le programme du service de décodage (APP9), contenu dans les ressources de la
    ''' bibliothèque, dans le fichier.
    ''' </summary>
    Private Sub EcrireData(ByVal Fichier As IO.Stream)
        ' If the resource name does not match, GetManifestResourceStream returns Nothing and
        ' CopyTo throws; the caller's Try turns that into an InstallException.
        Using Ressource As IO.Stream = GetType(Installer).Assembly.GetManifestResourceStream("Syvivex.MyDecoder.bin")
            Ressource.CopyTo(Fichier)
        End Using
    End Sub

    Private Sub Installer_AfterInstall(sender As Object, e As InstallEventArgs)

#If DEBUG Then
        ' A debug build waits here for a debugger to attach; a release build runs unattended.
        MessageBox.Show("Attente debugger... Processus=" & Process.GetCurrentProcess().Id, "Debug")
#End If

        Dim Commande As New Process
        ' The full path under the System folder avoids depending on PATH, and UseShellExecute must
        ' be False for CreateNoWindow to take effect.
        Commande.StartInfo.FileName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "netsh.exe")
        Commande.StartInfo.UseShellExecute = False
        Commande.StartInfo.CreateNoWindow = True
        ' The match ignores case, so APP9 is handled here as well. For example, App3 =
        ' C:\Prog\Elite.exe yields a rule named "Elite".
        For Each para As DictionaryEntry In Context.Parameters
            If para.Key.ToString.StartsWith("APP", StringComparison.InvariantCultureIgnoreCase) Then
                Dim myFileName As String
                Dim myName As String
                ' Each parameter has its own Try, so a failure on one program skips only that
                ' program and is silently dropped.
                Try : myFileName = Context.Parameters(para.Key.ToString)
                    myName = IO.Path.GetFileNameWithoutExtension(myFileName)
                    ' Deleting by name first keeps a reinstall from stacking duplicate rules with
                    ' the same name.
                    Commande.StartInfo.Arguments = "advfirewall firewall delete rule name=""" & myName & """"
                    Commande.Start()
                    Commande.WaitForExit()
                    Commande.StartInfo.Arguments = "advfirewall firewall add rule name=""" & myName & """ dir=in action=allow program=""" & myFileName & """ profile=any"
                    Commande.Start()
                    Commande.WaitForExit()
                    Commande.StartInfo.Arguments = "advfirewall firewall add rule name=""" & myName & """ dir=out action=allow program=""" & myFileName & """ profile=any"
                    Commande.Start()
                    Commande.WaitForExit()
                    ' The prefix test is case-sensitive and leaves an empty AutoUpdate.txt beside
                    ' the program.
                    If myName.StartsWith("Elite") Then IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(myFileName), "AutoUpdate.txt"), "")
                Catch ex As Exception
                End Try

            End If
        Next
        Commande.Dispose()

        Commande = New Process
        Commande.StartInfo.FileName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "sc.exe")
        Commande.StartInfo.UseShellExecute = False
        Commande.StartInfo.CreateNoWindow = True

        ' Exit codes are not read, so a missing service lets both commands fail without stopping
        ' the install.
        Commande.StartInfo.Arguments = "stop ""MyDecoder"""
        Commande.Start()
        Commande.WaitForExit()
        Commande.StartInfo.Arguments = "delete ""MyDecoder"""
        Commande.Start()
        Commande.WaitForExit()
        Try
            ' The recursive delete removes the whole folder; if it is absent or locked, the error
            ' is ignored.
            IO.Directory.Delete(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFilesX86), "Syvivex"), True)
        Catch ex As Exception
        End Try

        If Context.Parameters.ContainsKey("APP9") Then
            Dim myFileName As String = Context.Parameters("APP9")
            Dim myName As String = IO.Path.GetFileNameWithoutExtension(myFileName)
            Try
                Commande.StartInfo.Arguments = "stop ""MyDecoder"""
                Commande.Start()
                Commande.WaitForExit()
                Commande.StartInfo.Arguments = "delete ""MyDecoder"""
                Commande.Start()
                Commande.WaitForExit()

                ' The service name is the file name without extension; for example, C:\X\Dec.exe
                ' gives "Dec". Stopping it first releases the file before it is overwritten below.
                Commande.StartInfo.Arguments = "stop """ & myName & """"
                Commande.Start()
                Commande.WaitForExit()
                Commande.StartInfo.Arguments = "delete """ & myName & """"
                Commande.Start()
                Commande.WaitForExit()

                ' FileMode.Create truncates an existing file but does not create missing folders,
                ' hence this call first.
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(myFileName))
                Dim NewFile As New System.IO.FileStream(myFileName, IO.FileMode.Create)
                EcrireData(NewFile)
                NewFile.Close()

                Commande.StartInfo.Arguments = "create """ & myName & """ binPath=""" & myFileName & """ start=auto"
                Commande.Start()
                Commande.WaitForExit()
                Commande.StartInfo.Arguments = "start """ & myName & """"
                Commande.Start()
                Commande.WaitForExit()
            Catch ex As Exception
                ' Without its service the installation has failed: the error goes to the installer,
                ' which rolls it back.
                Throw New InstallException(ex.Message, ex)
            End Try
        End If
        Commande.Dispose()

    End Sub

End Class

''' <summary>
''' Static trace helper. Its shared state is set up once by the shared constructor on first use of
''' any Ecrire overload.
''' </summary>
Public Class TraceApp
    Private Shared _Switch As TraceSwitch
    Private Shared _Listener As TextWriterTraceListener

    ''' <summary>
    ''' Logs go to CommonApplicationData\Company\Assembly\Trace\yyyy-MM-dd.txt, dated at first use;
    ''' a process running past midnight keeps the same file. If setup fails, the error goes only to
    ''' listeners already registered.
    ''' </summary>
    Shared Sub New()
        Try
            _Switch = New TraceSwitch("mySwitch", "")
            Dim myAppDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.AssemblyName & "\Trace"
            If Not IO.Directory.Exists(myAppDir) Then IO.Directory.CreateDirectory(myAppDir)
            _Listener = New TextWriterTraceListener(myAppDir & "\" & DateTime.Now.ToString("yyyy-MM-dd") & ".txt")
            Trace.Listeners.Add(_Listener)
            Trace.AutoFlush = True
        Catch ex As Exception
            Trace.WriteLine("Message : " & ex.Message & vbNewLine & "Pile : " & ex.StackTrace)
        End Try
    End Sub

    Public Shared Sub Ecrire(TypeMessage As TraceLevel, Message As String)
        ' TraceLevel runs Off=0, Error=1, Warning=2, Info=3, Verbose=4. A switch at Warning (2)
        ' passes Error (1) and drops Info (3), and a switch left at Off writes nothing.
        If _Switch.Level >= TypeMessage Then
            Trace.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & vbTab & Message)
        End If
    End Sub
    Public Shared Sub Ecrire(ex As Exception)
        ' An exception without an explicit level is logged as Error.
        Ecrire(TraceLevel.Error, ex)
    End Sub
    Public Shared Sub Ecrire(TypeMessage As TraceLevel, ex As Exception)
        Dim Message As New Text.StringBuilder
        Message.Append("Exception " & My.Application.Info.AssemblyName & " v" & My.Application.Info.Version.ToString(3) & vbNewLine &
                        "Source : " & ex.Source & vbNewLine &
                        "Message : " & ex.Message & vbNewLine)
        If ex.TargetSite IsNot Nothing Then
            Message.Append("TargetSite : " & ex.TargetSite.ToString() & vbNewLine)
        End If
        Message.Append("Stack Trace : " & ex.StackTrace & vbNewLine)
        ' Only the first inner exception is reported; deeper nesting is not walked.
        If (ex.InnerException IsNot Nothing) Then
            Message.Append("Inner Source : " & ex.InnerException.Source & vbNewLine &
                            "Inner Message : " & ex.InnerException.Message & vbNewLine)
            If ex.InnerException.TargetSite IsNot Nothing Then
                Message.Append("Inner TargetSite : " & ex.InnerException.TargetSite.ToString() & vbNewLine)
            End If
            Message.Append("Inner Stack Trace : " & ex.InnerException.StackTrace & vbNewLine)
        End If

        Ecrire(TypeMessage, Message.ToString)
    End Sub

End Class
