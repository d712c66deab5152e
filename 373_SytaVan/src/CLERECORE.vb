Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The base of the retail entities (library BERECORE): CLERECHIC (cash closings), CLEREGTES
''' (loyalty cards), CLEREMOVG (gift card movements), CLERETIPT (card types) and the point of sale
''' inherit it. It gives them the cash point that the computer works as (GetPcName), the check
''' that the cash register has been opened, the series codes, the messages that a point of sale
''' working offline sends to its server, and which promotions a card type may carry. Its data
''' class is CLDRECORE (263), the base of theirs. It stands on the newer entity base CLE__BASN, as
''' the retail screens take their entity for one (FRMREGTES).
''' </summary>
Public Class CLERECORE
    Inherits CLE__BASN

    Public oCldRecore As CLDRECORE
    ''' <summary>The TABREPC row of the cash point that GetPcName or GetPcNameNoImpersonifica last found.</summary>
    Public dttTabrepc As New DataTable

    ''' <summary>Ends a message and its reply on the connection to the server.</summary>
    Private Const FINEMSG As Char = ChrW(4)

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRECORE"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The retail screens call the entity's members without an Apri first: they work on the
        ' current company from the start.
        strDittaCorrente = App.Ditta
        oCldRecore = CType(ocldBase, CLDRECORE)
        Return True
    End Function

#Region " Punto cassa "
    ''' <summary>
    ''' The name of this computer as the cash points (TABREPC tb_codrepc / tb_nomepc) know it: in a
    ''' terminal session the client's name, else the machine name, upper case. Loads dttTabrepc with
    ''' the cash point of that name; with bMsg a computer that is no cash point is reported.
    ''' </summary>
    Public Overridable Function GetPcNameNoImpersonifica(ByVal bMsg As Boolean) As String
        Try
            Dim strNome As String = NTSCStr(Environment.GetEnvironmentVariable("CLIENTNAME")).Trim
            If strNome = "" OrElse strNome.ToUpper = "CONSOLE" Then strNome = Environment.MachineName
            strNome = strNome.ToUpper

            dttTabrepc = New DataTable
            ocldBase.ValCodiceDb(strNome, strDittaCorrente, "TABREPC", "S", "", dttTabrepc, "", "", "")
            If bMsg AndAlso dttTabrepc.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000001, "Il PC |" & strNome & "| non è configurato come punto cassa.")))
            End If
            Return strNome
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The cash point this computer works as: the one whose real computer (tb_nomepc) is this one
    ''' under another code (impersonation), else the computer's own name. dttTabrepc holds its row.
    ''' </summary>
    Public Overridable Function GetPcName(ByVal bMsg As Boolean) As String
        Dim dttImp As New DataTable
        Try
            Dim strNome As String = GetPcNameNoImpersonifica(False)
            If oCldRecore.GetPuntoCassaImpersonato(strDittaCorrente, strNome, dttImp) AndAlso dttImp.Rows.Count > 0 Then
                dttTabrepc = dttImp.Copy
                Return NTSCStr(dttImp.Rows(0).Item("tb_codrepc"))
            End If
            If bMsg AndAlso dttTabrepc.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000001, "Il PC |" & strNome & "| non è configurato come punto cassa.")))
            End If
            Return strNome
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True when the cash register of this cash point has been opened and not closed since: its
    ''' opening movement is in dttApertura.
    ''' </summary>
    Public Overridable Function VerificaApertura(ByRef dttApertura As DataTable) As Boolean
        Try
            If Not oCldRecore.GetAperturaCassa(strDittaCorrente, GetPcName(False), dttApertura) Then Return False
            Return dttApertura.Rows.Count > 0
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
#End Region

#Region " Utilità "
    ''' <summary>strDir with the directory separator at its end (as CLN__STD.AddDirSep).</summary>
    Public Overridable Function AddDirSep(ByVal strDir As String) As String
        Return CLN__STD.AddDirSep(NTSCStr(strDir))
    End Function

    ''' <summary>
    ''' The number of a document series: blank 0, A-Z 1-25 (W skipped), digits 26-35, then the
    ''' symbols. Any other series is reported and gives 0.
    ''' </summary>
    Public Overridable Function TrascodificaSerie(ByVal strSerie As String) As Integer
        Const SERIE As String = "ABCDEFGHIJKLMNOPQRSTUVXYZ0123456789_-^!""£$%&/()=?'"
        Try
            Dim strS As String = NTSCStr(strSerie).ToUpper.Trim
            If strS = "" Then Return 0
            If strS.Length = 1 Then
                Dim nPos As Integer = SERIE.IndexOf(strS)
                If nPos >= 0 Then Return nPos + 1
                Select Case strS
                    Case "*" : Return 52
                    Case "+" : Return 53
                    Case "]" : Return 54
                    Case "[" : Return 55
                End Select
            End If
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129664449193955830, "Serie non codificata!")))
            Return 0
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Whether a promotion of type strTipoPromo (TABREPR tb_tipopr) may go on a card type whose
    ''' scope is strSoloGpv (TABRETT tb_sologpv: S card, N contract, E both, A agent contract):
    ''' commissions (W, X, Y, Z) only on agent contracts, points (V, Q) only on cards, the
    ''' discounts and gifts on cards and contracts but not on agent contracts.
    ''' </summary>
    Public Overridable Function CompatibilitaTipoTesseraPromozioni(ByVal strTipoPromo As String, ByVal strSoloGpv As String) As Boolean
        Try
            Select Case NTSCStr(strTipoPromo).Trim.ToUpper
                Case "W", "X", "Y", "Z"
                    Return strSoloGpv = "A"
                Case "V", "Q"
                    Return strSoloGpv = "S" OrElse strSoloGpv = "E"
                Case Else
                    Return strSoloGpv <> "A"
            End Select
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
#End Region

#Region " Punto vendita disconnesso "
    ''' <summary>
    ''' Sends strMessaggio (PROTOCOLLO~|~campo~|~...) to the server of the points of sale when this
    ''' one works offline and puts its reply in strRisposta. The server is the option ServerGPV
    ''' (host:porta) of BSREGSRE/OPZIONI; the message and the reply travel as UTF-8 text ended by
    ''' FINEMSG. False, with a message, when no server is set or it can't be reached.
    ''' </summary>
    Public Overridable Function InviaMessaggio(ByVal strMessaggio As String, ByRef strRisposta As String) As Boolean
        Dim strServer As String = ""
        Try
            strRisposta = ""
            strServer = NTSCStr(ocldBase.GetSettingBus("BSREGSRE", "OPZIONI", ".", "ServerGPV", "", " ", "")).Trim
            Dim nSep As Integer = strServer.LastIndexOf(":"c)
            If strServer = "" OrElse nSep <= 0 OrElse NTSCInt(strServer.Substring(nSep + 1)) <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000002, "Server dei punti vendita non impostato (opzione BSREGSRE/OPZIONI/ServerGPV, host:porta).")))
                Return False
            End If

            Try
                Using tcp As New TcpClient()
                    tcp.SendTimeout = 30000
                    tcp.ReceiveTimeout = 30000
                    tcp.Connect(strServer.Substring(0, nSep), NTSCInt(strServer.Substring(nSep + 1)))
                    Using stm As NetworkStream = tcp.GetStream()
                        Dim bytMsg As Byte() = Encoding.UTF8.GetBytes(strMessaggio & FINEMSG)
                        stm.Write(bytMsg, 0, bytMsg.Length)
                        stm.Flush()
                        Dim ms As New IO.MemoryStream
                        Dim buf(4095) As Byte
                        Dim bFine As Boolean = False
                        Do Until bFine
                            Dim n As Integer = stm.Read(buf, 0, buf.Length)
                            If n <= 0 Then Exit Do
                            For i As Integer = 0 To n - 1
                                If buf(i) = 4 Then bFine = True : Exit For
                                ms.WriteByte(buf(i))
                            Next
                        Loop
                        strRisposta = Encoding.UTF8.GetString(ms.ToArray)
                    End Using
                End Using
            Catch exNet As Exception When TypeOf exNet Is SocketException OrElse TypeOf exNet Is IO.IOException
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000003, "Il server dei punti vendita |" & strServer & "| non è raggiungibile.") & vbCrLf & exNet.Message))
                Return False
            End Try
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
#End Region
End Class
