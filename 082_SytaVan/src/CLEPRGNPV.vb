' Validates agent and bolla/fattura type codes and passes commission state updates and processing
' runs to the CLDPRGNPV data object created in Init. Each run is filtered by a document date
' range, an agent range, one flag per document type and a bolla/fattura type. Init must run first,
' because every database call goes through oCldGnpv. AggiornaStato and Elabora are overload
' chains: the shorter overloads fill in defaults and delegate to the longest one. Every overload
' except the shortest of each chain first lets CheckInvokeCustomFunction run a custom
' implementation in place of the standard logic. GestErrorCallThrow decides whether an error is
' rethrown as NTSException or raised as a remote event.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD

Partial Public Class CLEPRGNPV
    Inherits CLE__BASN

    ''' <summary>
    ''' Typed reference to the base data object, assigned in Init. It stays Nothing until Init runs,
    ''' so the validation and update methods need Init to have been called first.
    ''' </summary>
    Public oCldGnpv As CLDPRGNPV
    Public bConsIvaSuPagamenti As Boolean
    Public bUsaSempreNumdoc As Boolean
    Public bIncassoTotaleUsaDatDocSuDatScad As Boolean
    ''' <summary>
    ''' When True, AggiornaStato runs the incassato update through AggiornaStatoIncassatoNew. The
    ''' general update then runs as well, even if bAggTestmag is False.
    ''' </summary>
    Public bEsisteProvvig As Boolean
    Public nPv_annpart As Integer 'Anno Documento Fatt immediata CLIFO
    Public lPv_numpart As Integer ' Numero Documento Fatt immediata CLIFO
    Public nIndiceTestmag As Integer
    Public dPv_totfatt As Decimal ' Totale valore merce fatturato
    Public dPv_vtotfatt As Decimal ' Totale valore merce fatturato in Valuta Estera
    Public dPv_totomag As Decimal '  Totale valore mercem al netto ded. degli omaggi
    Public dPv_totomagv As Decimal '  Totale valore mercem al netto ded. degli omaggi in V.E.
    Public dPv_provv As Decimal ' Percentuale Provvigione
    Public dPv_impopv As Decimal ' Importo su cui si calcolerà la provvigione
    Public dPv_impvpag As Decimal ' Importo del pagamento
    Public dPv_vimpopv As Decimal ' Importo su cui si calcolerà la provvigione
    Public dPv_vprovv As Decimal 'Importo provvigione
    Public strPv_alfpart As String ' numeratore documento
    Public strPv_flag As String 'flag gestione imposta di bollo
    Public strUsaContoFattDoc As String = "" 'valore del campo  usa conto fatturazione
    Public dtPv_datscad As Date
    ''' <summary>
    ''' Created empty with the instance. After ChiudiDataTableTestmag it is Nothing, so code that
    ''' needs it again must assign a new table first.
    ''' </summary>
    Public dttTestmag As DataTable = New DataTable

    Public dttProvvigINSERT As DataTable = New DataTable
    Public dttProvvigUPDATE As DataTable = New DataTable
    Public DDTEmessiNoSimulazione As Boolean = False
    ''' <summary>
    ''' Passed on to the data object's AggiornaStato. It is also one of the two flags that decide
    ''' whether the general update runs at all.
    ''' </summary>
    Public bProvvig2 As Boolean = False
    Public bSommaProvvAg1e2StessoDoc As Boolean = False

    ''' <summary>
    ''' Backing values for the read-only properties below. Only Moduli_P starts nonzero, and the
    ''' properties only read them.
    ''' </summary>
    Private Moduli_P As Integer = 8
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Exposes the backing field without allowing callers to set it; the sibling properties follow
    ''' the same pattern.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The name is replaced only when it is still the generic default, so a name already set by
        ' a derived class is kept. It has to change before MyBase.Init, which runs with the
        ' current name.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDPRGNPV"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The cast needs ocldBase to be a CLDPRGNPV, otherwise it throws InvalidCastException. The
        ' data object is initialised only after the base Init has completed.
        oCldGnpv = CType(ocldBase, CLDPRGNPV)
        Call oCldGnpv.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Fills strDescr with the agent description from TABCAGE and returns whether the code is
    ''' acceptable. Code 0 means no agent: it clears the description and passes without a database
    ''' lookup.
    ''' </summary>
    Public Overridable Function edAgente_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If
            If Not oCldGnpv.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABCAGE", "S", strDescr) Then
                ' A code missing from TABCAGE is still accepted when it is 9999, with an empty
                ' description. Any other missing code raises a translated message event and fails
                ' validation.
                If nCod = 9999 Then
                    strDescr = ""
                    Return True
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128726890571738651, "Codice agente |'" & nCod.ToString & "'| inesistente")))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ' When the error goes out as an event instead of being thrown, the function reaches
            ' its end without a Return and so yields False. The same applies to every function in
            ' this class.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same contract as edAgente_Validated, checked against TABTPBF and with no special code. Any
    ''' nonzero code that is not found raises a message and returns False.
    ''' </summary>
    Public Overridable Function edTipoBF_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If
            If Not oCldGnpv.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABTPBF", "S", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128726890698612839, "Tipo Bolla/Fattura |'" & nCod.ToString & "'| inesistente")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Shortest overload. It fixes bTipoDocumentoN1 to False, bAggTestmag to True and strWhere to
    ''' an empty string. It calls the full overload directly, so the custom-function hooks of the
    ''' middle overloads are not consulted.
    ''' </summary>
    Public Overridable Function AggiornaStato(strDatdocini As String, strDatdocfin As String, nAgenteini As Integer, nAgentefin As Integer, bTipoDocumentoA As Boolean, bTipoDocumentoD As Boolean, bTipoDocumentoE As Boolean, bTipoDocumentoN As Boolean, bTipoDocumentoC As Boolean, bTipoDocumentoF As Boolean, bTipoDocumentoS As Boolean, bTipoDocumentoP As Boolean, bTipoDocumentoB As Boolean, bCancellaProvvigioni As Boolean, nTipoBF As Integer) As Boolean
        Try
            Return Me.AggiornaStato(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, bCancellaProvvigioni, nTipoBF, True, "")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The custom hook receives the arguments in declaration order. If it handles the call, its
    ''' result is returned as is. Otherwise the call goes to the full overload with bAggTestmag True
    ''' and no extra filter.
    ''' </summary>
    Public Overridable Function AggiornaStato(strDatdocini As String, strDatdocfin As String, nAgenteini As Integer, nAgentefin As Integer, bTipoDocumentoA As Boolean, bTipoDocumentoD As Boolean, bTipoDocumentoE As Boolean, bTipoDocumentoN As Boolean, bTipoDocumentoC As Boolean, bTipoDocumentoF As Boolean, bTipoDocumentoS As Boolean, bTipoDocumentoP As Boolean, bTipoDocumentoB As Boolean, bTipoDocumentoN1 As Boolean, bCancellaProvvigioni As Boolean, nTipoBF As Integer) As Boolean
        Try
            Dim oOut As Object = Nothing
            Dim oIn As ArrayList = New ArrayList(New Object() {strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                Return CBool(oOut)
            End If

            Return Me.AggiornaStato(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, True, "")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same pattern, but with bAggTestmag chosen by the caller; only the extra WHERE text defaults
    ''' to an empty string.
    ''' </summary>
    Public Overridable Function AggiornaStato(strDatdocini As String, strDatdocfin As String, nAgenteini As Integer, nAgentefin As Integer, bTipoDocumentoA As Boolean, bTipoDocumentoD As Boolean, bTipoDocumentoE As Boolean, bTipoDocumentoN As Boolean, bTipoDocumentoC As Boolean, bTipoDocumentoF As Boolean, bTipoDocumentoS As Boolean, bTipoDocumentoP As Boolean, bTipoDocumentoB As Boolean, bTipoDocumentoN1 As Boolean, bCancellaProvvigioni As Boolean, nTipoBF As Integer, bAggTestmag As Boolean) As Boolean
        Try
            Dim oOut As Object = Nothing
            Dim oIn As ArrayList = New ArrayList(New Object() {strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bAggTestmag})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                Return CBool(oOut)
            End If

            Return Me.AggiornaStato(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bAggTestmag, "")
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Full overload. It runs up to two stages: the incassato update when bProvvig2 is set, then
    ''' the general update, which gets both flags and strWhere. For example, bProvvig2 False with
    ''' bAggTestmag False returns True without touching the database beyond the custom hook check.
    ''' </summary>
    Public Overridable Function AggiornaStato(strDatdocini As String, strDatdocfin As String, nAgenteini As Integer, nAgentefin As Integer, bTipoDocumentoA As Boolean, bTipoDocumentoD As Boolean, bTipoDocumentoE As Boolean, bTipoDocumentoN As Boolean, bTipoDocumentoC As Boolean, bTipoDocumentoF As Boolean, bTipoDocumentoS As Boolean, bTipoDocumentoP As Boolean, bTipoDocumentoB As Boolean, bTipoDocumentoN1 As Boolean, bCancellaProvvigioni As Boolean, nTipoBF As Integer, bAggTestmag As Boolean, strWhere As String) As Boolean
        ' Starts at 0 and is read after AggiornaStatoIncassatoNew. A nonzero value there means the
        ' incassato stage reported provisions whose due date entry no longer exists.
        Dim nProvDaDataNull As Integer = 0
        Try
            Dim oOut As Object = Nothing
            Dim oIn As ArrayList = New ArrayList(New Object() {strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bAggTestmag, strWhere})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                Return CBool(oOut)
            End If

            ' A False result from the incassato stage stops the method before the general update
            ' runs.
            If bProvvig2 Then
                If Not oCldGnpv.AggiornaStatoIncassatoNew(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, nProvDaDataNull) Then
                    Return False
                End If
                ' The warning is only an event. Processing goes on to the general update, so the
                ' caller receives True if that stage succeeds.
                If nProvDaDataNull <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129482871384501953, "Sono state trovate provvigioni operanti sull'Incassato, PAGATE, dove nell'archivio delle scadenze non è più presente la relativa scadenza. Verranno marcate con origine 'Z'")))
                End If
            End If

            ' With neither flag set there is nothing left to update, and the method ends
            ' successfully.
            If Not bProvvig2 And Not bAggTestmag Then
                Return True
            End If

            ' bProvvig2 is passed again so the data layer knows the incassato stage has already
            ' run in this call.
            If Not oCldGnpv.AggiornaStato(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bCancellaProvvigioni, nTipoBF, bAggTestmag, bProvvig2, strWhere) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Releases the rows of dttTestmag and drops the reference. Calling it twice is harmless
    ''' because the Nothing check skips Clear on the second call.
    ''' </summary>
    Public Overridable Sub ChiudiDataTableTestmag()
        Try
            If Not dttTestmag Is Nothing Then
                dttTestmag.Clear()
            End If
            ' Set to Nothing even when it was already Nothing. Any later access to dttTestmag
            ' without a new assignment raises NullReferenceException.
            dttTestmag = Nothing

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Entry without the N1 document type. It passes False for bTipoDocumentoN1 and an empty
    ''' trailing string to the overload that takes it. It bypasses the custom hook of the overload
    ''' below.
    ''' </summary>
    Public Overridable Function Elabora(ByVal strDatdocini As String, ByVal strDatdocfin As String, ByVal nAgenteini As Integer, ByVal nAgentefin As Integer, ByVal bTipoDocumentoA As Boolean, ByVal bTipoDocumentoD As Boolean, ByVal bTipoDocumentoE As Boolean, ByVal bTipoDocumentoN As Boolean, ByVal bTipoDocumentoC As Boolean, ByVal bTipoDocumentoF As Boolean, ByVal bTipoDocumentoS As Boolean, ByVal bTipoDocumentoP As Boolean, ByVal bTipoDocumentoB As Boolean, ByVal bRielabora As Boolean, ByVal bCancellaProvvigioni As Boolean, ByVal nTipoBF As Integer, ByVal strDesTipoBF As String, ByRef nNumDocElab As Integer, ByVal strOrigine As String, ByVal bDaOrdini As Boolean) As Boolean
        Try
            Return Elabora(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, False, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, nNumDocElab, strOrigine, bDaOrdini, "")
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try

    End Function
    ''' <summary>
    ''' nNumDocElab is ByRef, so it is included in the hook's argument list. Its value must be
    ''' copied back from that list when a custom function takes over.
    ''' </summary>
    Public Overridable Function Elabora(ByVal strDatdocini As String, ByVal strDatdocfin As String, ByVal nAgenteini As Integer, ByVal nAgentefin As Integer, ByVal bTipoDocumentoA As Boolean, ByVal bTipoDocumentoD As Boolean, ByVal bTipoDocumentoE As Boolean, ByVal bTipoDocumentoN As Boolean, ByVal bTipoDocumentoC As Boolean, ByVal bTipoDocumentoF As Boolean, ByVal bTipoDocumentoS As Boolean, ByVal bTipoDocumentoP As Boolean, ByVal bTipoDocumentoB As Boolean, ByVal bTipoDocumentoN1 As Boolean, ByVal bRielabora As Boolean, ByVal bCancellaProvvigioni As Boolean, ByVal nTipoBF As Integer, ByVal strDesTipoBF As String, ByRef nNumDocElab As Integer, ByVal strOrigine As String, ByVal bDaOrdini As Boolean) As Boolean
        Try
            Dim oOut As Object = Nothing
            Dim oIn As ArrayList = New ArrayList(New Object() {strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, nNumDocElab, strOrigine, bDaOrdini})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                ' Index 18 is the position of nNumDocElab in oIn, counting from 0 at strDatdocini.
                ' The custom function is expected to write the number of processed documents into
                ' that slot.
                nNumDocElab = CLN__STD.NTSCInt(oIn(18))
                Return CBool(oOut)
            End If

            ' Without a custom function, the call goes on to the longest overload with an empty
            ' trailing string. That overload sets nNumDocElab directly through the ByRef argument.
            Return Elabora(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, nNumDocElab, strOrigine, bDaOrdini, "")
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
        End Try

    End Function

End Class
