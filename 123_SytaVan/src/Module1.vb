' Runs a console host around one socket listener. Main reads the startup switches into module
' fields, starts the SockListen instance through StartStop and may launch a client program. It
' then takes a named mutex and loops on console commands until QUIT or end of input. The commands
' read and change state held by sck: the connection ceiling, the global output log and the
' per-connection SockClient rows in arConn. bInEsecuzione is the flag that StartStop sets and
' START and STOP check. The two mutex handles live in module fields so that NtsMutexElimina can
' release what NtsMutexCrea made before the process exits.
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Module Module1
    ''' <summary>
    ''' The single listener used by every console command; Main changes its settings (nConnMax,
    ''' nLogFull, logs) directly.
    ''' </summary>
    Dim sck As New SockListen

    ''' <summary>
    ''' Whenever any command-line argument exists, Val of the first one replaces this value, so with
    ''' arguments the port must come first.
    ''' </summary>
    Dim nPortNumber As Integer = 85 '1- Default della modalità non SBC
    ''' <summary>
    ''' Stays -1 unless /NETWORK= is given and is passed to sck.Start unchanged.
    ''' </summary>
    Dim nNetwork As Integer = -1
    ''' <summary>
    ''' Folder from /WEB=, left empty when the switch is absent; StartStop appends a trailing
    ''' backslash before passing it to sck.Start.
    ''' </summary>
    Dim strWebDir As String = ""
    ''' <summary>
    ''' Lost-connection timeout in minutes (480 = 8 hours), overridable by /CON_LOST_TIMEOUT=.
    ''' </summary>
    Dim nMinuteTimeOut As Integer = 480
    ''' <summary>
    ''' Connection ceiling; /MAX_CONN= values outside 1..200 fall back to 50, and command 4 copies
    ''' this value back into sck.nConnMax.
    ''' </summary>
    Dim nMaxConn As Integer = 50
    ''' <summary>
    ''' True only after a successful sck.Start and until Ferma is called; it keeps START and STOP
    ''' from acting twice.
    ''' </summary>
    Dim bInEsecuzione As Boolean = False

    ''' <summary>
    ''' Sequential layout so that Marshal.StructureToPtr produces the block CreateMutex reads;
    ''' nLength must hold the marshalled size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As IntPtr
        Dim bInheritHandle As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Structure STARTUP_INFO
        Dim cb As Integer
        Dim lpReserved As Integer
        <MarshalAs(UnmanagedType.LPTStr)>
        Dim lpDesktop As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Dim lpTitle As String
        Dim dwX As Long
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Structure PROCESS_INFO
        Dim hProcess As IntPtr
        Dim hThread As IntPtr
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure

    Const LB_SETTABSTOPS As Long = &H192
    Const FORMAT_MESSAGE_FROM_SYSTEM As Long = &H1000
    Const FORMAT_MESSAGE_IGNORE_INSERTS As Long = &H200
    Const FORMAT_MESSAGE_MAX_WIDTH_MASK As Long = &HFF
    Const FORMAT_MESSAGE_ARGUMENT_ARRAY As Long = &H2000
    Const LOGON_WITH_PROFILE As Integer = 1
    Const CREATE_DEFAULT_ERROR_MODE As Integer = &H4000000

    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function DeleteMenu(ByVal hMenu As Integer, ByVal uPosition As Integer, ByVal uFlags As Integer) As Boolean
    End Function
    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function GetForegroundWindow() As Integer
    End Function
    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function GetSystemMenu(ByVal hWnd As Integer, ByVal bRevert As Boolean) As Integer
    End Function
    <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function GetWindow(ByVal hWnd As Integer, ByVal uCmd As Integer) As Integer
    End Function
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal nMaxCount As Integer) As Integer

    ' Named mutex
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" (ByVal lpMutexAttributes As IntPtr, ByVal bInitialOwner As Integer, ByVal lpName As String) As Integer
    Private Declare Function OpenMutex Lib "kernel32" Alias "OpenMutexA" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer
    Private Declare Function ReleaseMutex Lib "kernel32" (ByVal hMutex As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ' Const di CreateMutex
    Const SECURITY_DESCRIPTOR_REVISION As Integer = (1)
    ''' <summary>
    ''' CreateMutex still returns a handle when the named mutex already exists, and reports that
    ''' case through this last-error value.
    ''' </summary>
    Const ERROR_ALREADY_EXISTS As Integer = 183
    Const STANDARD_RIGHTS_REQUIRED As Integer = 983040 '0xF0000
    Const SYNCHRONIZE As Integer = 1048576 ' (0x100000L)
    Const MUTANT_QUERY_STATE As Integer = 1 ' (0x0001)
    ''' <summary>
    ''' Equals 983040 + 1048576 + 1 = 2031617, the OR of the three constants above because their
    ''' bits do not overlap; NtsMutexTrova opens with it.
    ''' </summary>
    Const MUTEX_ALL_ACCESS As Integer = 2031617    ' (STANDARD_RIGHTS_REQUIRED | SYNCHRONIZE | MUTANT_QUERY_STATE)

    ''' <summary>
    ''' Main passes only bsMTXBus; NtsMutexCrea uses the name with a Global\ prefix for the owned
    ''' mutex and without it for the second one.
    ''' </summary>
    Const bsMTXBus As String = "NtsBusinessMutex"
    Const bsMTXUtl As String = "NtsBusUtilMutex"
    Const bsMTXSet As String = "NtsBusSetupMutex"
    Const bsMTXAgg As String = "NtsBusAggMutex"
    Const bsMTXSrv As String = "NtsBusServMutex"
    ''' <summary>
    ''' Handles from NtsMutexCrea; zero means none is held, which NtsMutexElimina checks before
    ''' releasing.
    ''' </summary>
    Private glNtsMutexGlobal As Integer
    Private glNtsMutexLocal As Integer

    Const MAX_PATH As Long = 260

    <StructLayout(LayoutKind.Sequential)> Private Structure ACL
        Dim AclRevision As Byte
        Dim Sbz1 As Byte
        Dim AclSize As Integer
        Dim AceCount As Integer
        Dim Sbz2 As Integer
    End Structure

    ''' <summary>
    ''' NtsMutexCrea allocates the marshalled size of this structure and lets
    ''' InitializeSecurityDescriptor fill that memory.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure SECURITY_DESCRIPTOR
        Dim Revision As Byte
        Dim Sbz1 As Byte
        Dim Control As Integer
        Dim Owner As Integer
        Dim Group As Integer
        Dim sACL As ACL
        Dim Dacl As ACL
    End Structure

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function SetSecurityDescriptorDacl(ByVal pSecurityDescriptor As IntPtr, ByVal bDaclPresent As Integer, ByVal pDacl As Byte, ByVal bDaclDefaulted As Integer) As Integer
    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Private Function InitializeSecurityDescriptor(ByVal pSecurityDescriptor As IntPtr, ByVal dwRevision As Integer) As Integer
    End Function

    ''' <summary>
    ''' Apart from the SBS_PID hand-off, runs as the interactive server console and ends through
    ''' Environment.Exit, so the process stops even if other foreground threads are still running.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Dim bExist As Boolean = False, bStart As Boolean
        Dim nCnt As Int32

        If My.Application.CommandLineArgs.Count > 0 Then
            ' A first argument starting with SBS_PID hands the raw args to SBS_CORE.Main, and none
            ' of the console setup below runs.
            If My.Application.CommandLineArgs(0).StartsWith("SBS_PID") Then
                SBS_CORE.Main(args)
                Exit Sub
            End If
        End If

        ' Bitness comes from IsWin64Bit; the version shown is the file version of BN__CHIL.dll,
        ' read from the executable's own folder.
        Console.WriteLine("SBS.EXE " & IIf(IsWin64Bit(), "x64", "x86").ToString & " - SytaVan S.r.l.              BN__CHIL.DLL Ver. " & System.Diagnostics.FileVersionInfo.GetVersionInfo(IO.Path.Combine(Windows.Forms.Application.StartupPath, "BN__CHIL.dll")).FileVersion)

        Console.WriteLine("-------------------------------------------------------------------------------")
        Console.WriteLine("Reti disponibili:")
        ' Prints every address of the local host with its zero-based index, in the order the DNS
        ' lookup returns them.
        Dim host As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
        Dim mac As System.Net.IPAddress() = host.AddressList

        For l As Int32 = 0 To mac.Length - 1 Step 1
            Console.WriteLine(l.ToString & ": " & mac(l).ToString)
        Next
        Console.WriteLine("")

        Console.WriteLine("-------------------------------------------------------------------------------")

        ' The joined arguments are only echoed; parsing below works on
        ' My.Application.CommandLineArgs.
        Dim strParams As String = ""
        For nCnt = 0 To args.Length - 1
            strParams &= args(nCnt) & " "
        Next
        Console.WriteLine("Parametri di avvio: """ & strParams.Trim & """")
        Console.WriteLine("")

        Console.WriteLine("-------------------------------------------------------------------------------")
        Console.WriteLine("Comandi ammessi: ")
        Console.WriteLine("")
        Console.WriteLine("Start: Avvia server    Stop: Ferma server    Clear: Pulisci LOGS     Quit: Esci")
        Console.WriteLine("0: visualizza tutti i parametri di configurazione avvio")
        Console.WriteLine("1: Numero utenti connessi    2: Visualizza LOG globale")
        Console.WriteLine("3: Blocca nuove connessioni  4: Accetta nuove connessioni")
        Console.WriteLine("5: Visualizza connessioni    6: (seguito dal num. della conn) chiude connession")
        Console.WriteLine("7:                           8: (seguito dal num. della conn) visual log specif")
        Console.WriteLine("-------------------------------------------------------------------------------")
        Console.WriteLine("")

        ' Only prints a warning; startup continues whatever the registry holds.
        CheckHeapSize()

        ' Init Unhanded Exception trapping
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException

        ' Leggi gli argomenti di avvio
        bStart = True
        ' For SBS.EXE 85 /NOSTART this gives 85, while a switch in first position gives 0 because
        ' Val reads no leading digits.
        If My.Application.CommandLineArgs.Count > 0 Then
            nPortNumber = Val(My.Application.CommandLineArgs(0).Trim)
        End If

        Dim strSBCPath As String = ""
        Dim strArg As String
        For Each strArg In My.Application.CommandLineArgs
            ' Names are matched upper-cased and each value starts after the fixed prefix length:
            ' /NETWORK= is 9 characters, /CON_LOST_TIMEOUT= is 18 and /MAX_CONN= is 10, so
            ' /CON_LOST_TIMEOUT=60 gives 60.
            If strArg.ToUpper.StartsWith("/NETWORK=") Then nNetwork = Val(strArg.ToUpper.Trim.Substring(9).Trim)
            If strArg.ToUpper.StartsWith("/CON_LOST_TIMEOUT=") Then nMinuteTimeOut = Val(strArg.ToUpper.Trim.Substring(18).Trim)
            If strArg.ToUpper.StartsWith("/MAX_CONN=") Then
                nMaxConn = Val(strArg.ToUpper.Trim.Substring(10).Trim)
                ' Both /MAX_CONN=300 and /MAX_CONN=0 end up as 50.
                If (nMaxConn < 1 Or nMaxConn > 200) Then
                    nMaxConn = 50
                End If
            End If
            If strArg.ToUpper = "/NOSTART" Then bStart = False
            ' /LOGFULL and /NOLOG both set sck.nLogFull, so if both are given the one later in the
            ' list wins.
            If strArg.ToUpper = "/LOGFULL" Then sck.nLogFull = -1
            If strArg.ToUpper = "/NOLOG" Then sck.nLogFull = 1
            If strArg.ToUpper.StartsWith("/SBC=") Then
                ' Keeps the whole argument, /SBC= prefix included, with only the quotes removed;
                ' the launch code below strips the 5-character prefix itself.
                strSBCPath = strArg.Replace("""", "")
            End If
            If strArg.ToUpper.StartsWith("/WEB=") Then
                ' Unlike the other switches this keeps the original case because the value is a
                ' path.
                strWebDir = strArg.Substring(5).Replace("""", "").Trim
            End If
        Next

        ' Parte Listen
        StartStop(bStart)

        ' Runs after the listen attempt. The value is split by position: for
        ' /SBC=c:\bus\sbc.exe/P:1 (23 characters) the file name is Substring(5, 14) =
        ' c:\bus\sbc.exe and the arguments are always the last 4 characters, /P:1. Any launch
        ' failure is ignored.
        If strSBCPath <> "" Then
            Try
                Dim p As New Process
                p.StartInfo.FileName = strSBCPath.Substring(5, strSBCPath.Length - 9)
                p.StartInfo.Arguments = strSBCPath.Substring(strSBCPath.Length - 4)
                ' The launched program runs from its own folder.
                p.StartInfo.WorkingDirectory = IO.Path.GetDirectoryName(p.StartInfo.FileName)
                p.Start()
            Catch ex As System.Exception

            End Try
            strSBCPath = ""
        End If

        ' PC Block
        NtsMutexCrea(bsMTXBus, bExist)

        ' Parte in SERVER
        Dim seleziona As String = ""
        ' The mutex is taken just before this loop, and neither bExist nor the return value is
        ' checked. ReadLine returns Nothing when input ends, which skips processing and ends the
        ' loop.
        Do
            Console.Write(">")
            seleziona = Console.ReadLine
            If Not (seleziona Is Nothing) Then
                ' Commands match case-insensitively; the 6 and 8 forms carry a number, so they
                ' fall through the Select and are handled after it.
                Select Case seleziona.ToUpper
                    Case "START"
                        If Not bInEsecuzione Then
                            StartStop(True)
                            ' The output buffer is replaced after the start attempt, so messages
                            ' from that start are dropped from the global log.
                            sck.sbOutput = New System.Text.StringBuilder
                        Else
                            Console.WriteLine("Listen gia' in attesa")
                        End If

                    Case "STOP"
                        If bInEsecuzione Then
                            StartStop(False)
                        Else
                            Console.WriteLine("Nessuna listen in attesa")
                        End If

                    Case "0"
                        Console.WriteLine("PORTA DI ASCOLTO: numero della porta subito dopo il nome del programma (es: SBS.EXE 85)")
                        Console.WriteLine("SCHEDA DI RETE DI ASCOLTO: /NETWORK= (es /NETWORK=1)")
                        Console.WriteLine("TIME-OUT (minuti) per chiusura SBC che non risponde: /CON_LOST_TIMEOUT= (es: /CON_LOST_TIMEOUT=60)")
                        Console.WriteLine("Non attivare l'ascolto degli SBC all'avvio: /NOSTART")
                        Console.WriteLine("Log attività completo: /LOGFULL")
                        Console.WriteLine("Log attività disabilitato: /NOLOG")
                        Console.WriteLine("Directory server Web interno: /WEB (es: /WEB=""c:\bus\web)""")
                        Console.WriteLine("Avvia SBC all'avvio di SBS: /SBC=percorso_sbc.exe_'/P:'_profilo_di_avvio (es:/SBC=""c:\bus\sbc.exe/P:1"")")
                        Console.WriteLine("")

                    Case "1"
                        ' Shows active connections against the current ceiling, which reads -1
                        ' while command 3 is blocking new connections.
                        Console.WriteLine("Utenti attualmente connessi: " & sck.nConnAttive.ToString & ":" & sck.nConnMax.ToString)

                    Case "CLEAR"
                        ' Empties the global text log, the output table if one exists and each
                        ' connection's own log; the connections stay open.
                        sck.sbOutput = New System.Text.StringBuilder
                        If Not (sck.dttOutput Is Nothing) Then
                            sck.dttOutput.Clear()
                            sck.dttOutput.AcceptChanges()
                        End If

                        For Each dtrConn As DataRow In sck.arConn.Rows
                            ' Each arConn row keeps its SockClient in the SckCli column, and this
                            ' cast relies on every row doing so.
                            CType(dtrConn.Item("SckCli"), SockClient).sbLog = New System.Text.StringBuilder
                        Next
                        Console.WriteLine("Log svuotato")

                    Case "2"
                        ' The log counts as empty when the builder is empty and no output table
                        ' exists; otherwise Process.Start opens whatever ScriviLogSuFile returns
                        ' with its default handler.
                        If sck Is Nothing OrElse sck.sbOutput Is Nothing OrElse (sck.sbOutput.Length = 0 And sck.dttOutput Is Nothing) Then
                            Console.WriteLine("Log vuoto")
                        Else
                            Process.Start(sck.ScriviLogSuFile)
                        End If

                    Case "3"
                        ' A ceiling of -1 is what suspends new connections; command 4 puts
                        ' nMaxConn back.
                        sck.nConnMax = -1
                        Console.WriteLine("Sospese nuove connessi")

                    Case "4"
                        sck.nConnMax = nMaxConn
                        Console.WriteLine("Riabilitate nuove connessi")

                    Case "5"
                        Dim strElenco As String = ""
                        ' The number shown is the row index + 1, and commands 6 and 8 subtract 1
                        ' to get the row back.
                        For l As Int32 = 0 To sck.arConn.Rows.Count - 1
                            strElenco &= (l + 1).ToString &
                                " - " & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).strUser &
                                "." & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).strDeviceName &
                                "." & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).nSessionID &
                                " IP " & sck.arConn.Rows(l).Item("RemoteIp").ToString &
                                " " & sck.arConn.Rows(l).Item("SbcVers").ToString &
                                ControlChars.CrLf & "    Params: " & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).strParams &
                                ControlChars.CrLf & "    Perso: " & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).bConnLost &
                                " Ultima conn: " & CType(sck.arConn.Rows(l).Item("SckCli"), SockClient).dtReq.ToString & ControlChars.CrLf
                        Next
                        ' strElenco stays blank only when arConn has no rows.
                        If strElenco.Trim = "" Then
                            Console.WriteLine("Nessun utente connesso")
                        Else
                            Console.WriteLine(strElenco)
                        End If

                End Select

                ' Everything after the first character, trimmed, is the 1-based connection number,
                ' so both 6 3 and 63 close row index 2.
                If seleziona.StartsWith("6") Then
                    seleziona = seleziona.Substring(1).Trim
                    If seleziona.Trim = "" Then
                        Console.WriteLine("Non è sato indicato il numero della connessione da chiudere subito dopo al carattere '6'")
                    ElseIf Not IsNumeric(seleziona) OrElse sck.arConn.Rows.Count < CInt(seleziona) OrElse CInt(seleziona) <= 0 Then
                        Console.WriteLine("Numero di connessione non valido (" & seleziona & ")")
                    Else
                        ' Errors from SbsLogClose or from Kill (for example when the process has
                        ' already exited) are swallowed, so ForceClose below still runs.
                        Try
                            CType(sck.arConn.Rows.Item(CInt(seleziona) - 1).Item("SckCli"), SockClient).SbsLogClose()
                            CType(sck.arConn.Rows.Item(CInt(seleziona) - 1).Item("SckCli"), SockClient).pBusnet.Kill()
                        Catch ex As Exception

                        End Try
                        ' ForceClose sits outside the Try, so an exception from it reaches the
                        ' unhandled-exception handler.
                        CType(sck.arConn.Rows.Item(CInt(seleziona) - 1).Item("SckCli"), SockClient).ForceClose()
                        Console.WriteLine("Connessione " & seleziona & " chiusa.")
                    End If
                End If

                ' Works like 6 but only reads. The connection's log goes to SBS.LOG in the temp
                ' folder, overwriting any earlier copy, with a line break after every § separator,
                ' and the file is then opened with its default handler.
                If seleziona.StartsWith("8") Then
                    seleziona = seleziona.Substring(1).Trim
                    If seleziona.Trim = "" Then
                        Console.WriteLine("Non è sato indicato il numero della connessione da chiudere subito dopo al carattere '8'")
                    ElseIf Not IsNumeric(seleziona) OrElse sck.arConn.Rows.Count < CInt(seleziona) OrElse CInt(seleziona) <= 0 Then
                        Console.WriteLine("Numero di connessione non valido (" & seleziona & ")")
                    ElseIf CType(sck.arConn.Rows.Item(CInt(seleziona) - 1).Item("SckCli"), SockClient).sbLog.Length = 0 Then
                        Console.WriteLine("Log vuoto")
                    Else
                        Dim TempFolder As String = System.IO.Path.GetTempPath()
                        Dim fSBS As New IO.StreamWriter(TempFolder & "SBS.LOG", False)
                        fSBS.Write(CType(sck.arConn.Rows.Item(CInt(seleziona) - 1).Item("SckCli"), SockClient).sbLog.ToString.Replace("§", "§" & ControlChars.CrLf))
                        fSBS.Flush()
                        fSBS.Close()

                        Process.Start(TempFolder & "SBS.LOG")
                    End If
                End If
            End If

        Loop Until seleziona Is Nothing OrElse seleziona.ToUpper = "QUIT"
        ' Libera tutte le risorse
        NtsMutexElimina()
        ' The mutex handles are released first; the exit code is 0 whatever threads are still
        ' running.
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Starting sets nMaxConn as the ceiling, makes strWebDir end in a backslash and calls
    ''' sck.Start, then prints strRete as the listening address. On failure it prints the reasons
    ''' collected in sbOutput, each § turned into a line end. Stopping calls Ferma only while
    ''' running but always reports stopped. Exceptions are printed, not rethrown.
    ''' </summary>
    Private Sub StartStop(ByVal bStart As Boolean)
        Dim strRete As String = ""
        Try
            If bStart Then
                Console.WriteLine("Listen Starting on PORT " & nPortNumber.ToString & " ...")
                sck.nConnMax = nMaxConn
                ' The check keeps repeated starts from stacking backslashes: c:\bus\web becomes
                ' c:\bus\web\ once.
                If strWebDir <> "" AndAlso Not strWebDir.EndsWith("\") Then strWebDir &= "\"
                If sck.Start(nPortNumber, nNetwork, strRete, nMinuteTimeOut, strWebDir) Then
                    bInEsecuzione = True
                    Console.WriteLine("Listen Started on IP:PORT " & strRete & ":" & nPortNumber.ToString & ".")
                Else
                    bInEsecuzione = False
                    Console.WriteLine(sck.sbOutput.ToString.Replace("§", "§" & ControlChars.CrLf))
                    Console.WriteLine("Listen Stopped.")
                End If

            Else
                If bInEsecuzione Then
                    Console.WriteLine("Listen Stopping...")
                    sck.Ferma()
                    bInEsecuzione = False
                End If
                Console.WriteLine("Listen Stopped.")
            End If
        Catch ex As System.Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the message and stack trace to the event log and ends the process with exit code 1,
    ''' so the console loop never resumes after an unhandled error.
    ''' </summary>
    Private Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim ex As System.Exception = CType(e.ExceptionObject, Exception)
        Dim strMsg As String = "An application error occurred. Please contact the adminstrator " & _
            "with the following information:" & ControlChars.CrLf & ControlChars.CrLf & ex.Message & ControlChars.CrLf & _
            ControlChars.CrLf & "Stack Trace:" & ControlChars.CrLf & ex.StackTrace
        WriteEventViewer(strMsg)
        Environment.Exit(1)
    End Sub

    ''' <summary>
    ''' Creating the event source under the Application log needs administrative rights the first
    ''' time; any failure is swallowed so that error reporting cannot itself throw.
    ''' </summary>
    Public Sub WriteEventViewer(ByVal strMsg As String)
        Try
            If System.Diagnostics.EventLog.SourceExists("SBS") = False Then
                System.Diagnostics.EventLog.CreateEventSource("SBS", "Application")
            End If
            System.Diagnostics.EventLog.WriteEntry("SBS", strMsg, EventLogEntryType.Error)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Windows value under Session Manager\SubSystems, finds the space-separated
    ''' SharedSection= token and compares its third comma-separated number with 8192. For
    ''' SharedSection=1024,20480,768 the third number is 768, so the warning is printed. A missing
    ''' key, fewer than three numbers or a non-numeric third value prints nothing.
    ''' </summary>
    Private Sub CheckHeapSize()
        Dim rkKey As Microsoft.Win32.RegistryKey
        Dim strHeapSize As String
        Dim strHeapSizeSplit() As String
        Try
            rkKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\SubSystems", False)
            strHeapSize = rkKey.GetValue("Windows").ToString
            rkKey.Close()

            If strHeapSize = "" Then Exit Sub
            Dim strHeapSizeEle() As String = strHeapSize.Split(CChar(" "))
            For l As Int32 = 0 To strHeapSizeEle.Length - 1
                strHeapSize = strHeapSizeEle(l)
                ' Only the first SharedSection= token is examined; the Exit Sub after it ends the
                ' search.
                If strHeapSize.StartsWith("SharedSection=") Then
                    strHeapSizeSplit = strHeapSize.Substring(14).Split(CChar(","))
                    If strHeapSizeSplit.Length < 3 Then Exit Sub
                    If IsNumeric(strHeapSizeSplit(2).Trim) Then
                        If CInt(strHeapSizeSplit(2).Trim) < 8192 Then
                            Console.WriteLine("")
                            Console.WriteLine("ATTENZIONE: nel registro di Windows è impostato che per i processi avviati")
                            Console.WriteLine("in modo non interattivo (operazioni pianificate) la memoria dedicata è un")
                            Console.WriteLine("quantitativo insufficiente per il corretto funzionamento di SBS. Aumentarla")
                            Console.WriteLine("portando il terzo numero dopo la parola 'SharedSection=' ad almeno a 8192")
                            Console.WriteLine("Nell'opzione di registro di windows")
                            Console.WriteLine("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\SubSystems")
                            Console.WriteLine("Chiave 'Windows'")
                            Console.WriteLine("e riavviare il PC")
                            Console.WriteLine("")
                        End If
                    End If
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so this reports the process
    ''' bitness rather than the OS bitness.
    ''' </summary>
    Function IsWin64Bit() As Boolean
        Dim nBits As Int32 = 0
        nBits = IntPtr.Size
        If nBits = 4 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds a security descriptor in unmanaged memory, wraps it in SECURITY_ATTRIBUTES and
    ''' creates two mutexes with it: Global\ plus the name, owned by the caller, and the bare name,
    ''' not owned. bExist reports whether the global one already existed. Returns False with both
    ''' handles at zero in debug mode or when the descriptor cannot be set up; otherwise it returns
    ''' True, even if CreateMutex returned 0.
    ''' </summary>
    Public Function NtsMutexCrea(ByVal strMutexName As String, ByRef bExist As Boolean) As Boolean
        Dim ptrTmp As IntPtr, iRet As Integer, iErr As Integer
        Dim ptrSec As IntPtr
        Dim tSec As SECURITY_ATTRIBUTES, tSD As SECURITY_DESCRIPTOR
        NtsMutexCrea = False
        bExist = False
        ' Zeroing the handles first means an early exit leaves NtsMutexElimina nothing to release.
        glNtsMutexGlobal = 0
        glNtsMutexLocal = 0

        If CLN__STD.IsDebugMode Then Exit Function

        ' The descriptor must sit in unmanaged memory for the API calls, and each exit path below
        ' frees it.
        ptrTmp = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(Marshal.SizeOf(tSD))
        System.Runtime.InteropServices.Marshal.StructureToPtr(tSD, ptrTmp, False)

        iRet = InitializeSecurityDescriptor(ptrTmp, SECURITY_DESCRIPTOR_REVISION)
        iErr = Err.LastDllError
        If iRet = 0 Then Marshal.FreeCoTaskMem(ptrTmp) : Exit Function
        ' DACL present (1) with a null pointer (0): Windows treats a null DACL as granting access
        ' to everyone, so other accounts can open the mutex.
        iRet = SetSecurityDescriptorDacl(ptrTmp, 1, 0, 0)
        iErr = Err.LastDllError
        If iRet = 0 Then Marshal.FreeCoTaskMem(ptrTmp) : Exit Function

        tSec.lpSecurityDescriptor = ptrTmp
        ' The mutex handles are inheritable by child processes.
        tSec.bInheritHandle = 1
        tSec.nLength = Marshal.SizeOf(tSec)
        ptrSec = Marshal.AllocCoTaskMem(Marshal.SizeOf(tSec))
        Marshal.StructureToPtr(tSec, ptrSec, False)
        ' Initial owner 1 makes this thread own the global mutex only when it is newly created; if
        ' it already existed, the request for ownership is ignored and the last error is
        ' ERROR_ALREADY_EXISTS.
        iRet = CreateMutex(ptrSec, 1, "Global\" & strMutexName)
        iErr = Err.LastDllError
        If iErr = ERROR_ALREADY_EXISTS Then bExist = True
        'Memorizza il mutex sia a livello globale che locale
        glNtsMutexGlobal = iRet

        iRet = CreateMutex(ptrSec, 0, strMutexName)
        iErr = Err.LastDllError
        glNtsMutexLocal = iRet
        ' Both buffers are freed only after the second CreateMutex, because both calls read them.
        Marshal.FreeCoTaskMem(ptrSec)
        Marshal.FreeCoTaskMem(ptrTmp)

        NtsMutexCrea = True
    End Function

    ''' <summary>
    ''' Releases, closes and zeroes each non-zero handle, so a second call does nothing; it returns
    ''' False only if an exception interrupts it.
    ''' </summary>
    Public Function NtsMutexElimina() As Boolean
        NtsMutexElimina = False

        Try
            If glNtsMutexGlobal <> 0 Then
                ReleaseMutex(glNtsMutexGlobal)
                CloseHandle(glNtsMutexGlobal)
                glNtsMutexGlobal = 0
            End If
            If glNtsMutexLocal <> 0 Then
                ReleaseMutex(glNtsMutexLocal)
                CloseHandle(glNtsMutexLocal)
                glNtsMutexLocal = 0
            End If
            NtsMutexElimina = True
        Catch ex As Exception
            NtsMutexElimina = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Detects an existing mutex by trying to open it, first under the name as given and then with
    ''' the Global\ prefix. Any handle obtained is closed at once, so the check holds nothing open.
    ''' </summary>
    Public Function NtsMutexTrova(ByVal strMutexName As String) As Boolean
        Dim iTmp As Integer

        Try
            iTmp = OpenMutex(MUTEX_ALL_ACCESS, 0, strMutexName)
            If iTmp <> 0 Then
                CloseHandle(iTmp)
                NtsMutexTrova = True
                Exit Function
            End If
            iTmp = OpenMutex(MUTEX_ALL_ACCESS, 0, "Global\" & strMutexName)
            If iTmp <> 0 Then
                CloseHandle(iTmp)
                NtsMutexTrova = True
                Exit Function
            End If

            NtsMutexTrova = False

        Catch ex As Exception
            NtsMutexTrova = False
        End Try

    End Function

    ''' <summary>
    ''' Returns the address of e as a 32-bit integer, pinning the object only while the address is
    ''' read.
    ''' </summary>
    Public Function VarPtr(ByVal e As Object) As Integer
        Dim GC As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim GC2 As Integer = GC.AddrOfPinnedObject.ToInt32()
        GC.Free()
        Return GC2
    End Function

End Module
