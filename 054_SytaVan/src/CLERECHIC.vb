#Region " Class CLERECHIC "
Public Class CLERECHIC
    Inherits CLERECORE

    'Dichiarazione variabili per la gestione della stampa del
    ' dettaglio delle incassi
    Public oCldChic As CLDRECHIC
    Public dtDaDataChiu As Date 'Data inizio periodo incasso
    Public dDaOraChiu As Decimal 'Ora inizio periodo incasso
    Public dtADataChiu As Date 'Data fine periodo incasso
    Public daOrachiu As Decimal 'ora fine periodo incasso
    Public lChiusura As Integer 'numero della chiusura
    ''' <summary>
    ''' Read by CancellaComande, SalvaChiusura and GetTotaleCorrispettivi, while the other methods
    ''' use GetPcName(False).
    ''' </summary>
    Public strNomePc As String ' questo valore lo dovrò passare in caso di chiusura corrente
    Public bNoAperturaCassa As Boolean 'Serve per stabilire se devo fare operazioni o meno per l'apertura


    'Dichiarazioni che servono alla creazione del file per l'invio dei comandi remoti alla cassa
    Public bAggiunteColonneBanconote As Boolean 'Serve per sapere se ho aggiunto o no dei colonne in memoria.
    Public bInValuta As Boolean 'utilizzata per sapere se la chiusura avviene in valuta o no.
    'In questo caso cambiano i criteri del dettaglio delle banconote.
    Public lSerieChius As Integer
    ''' <summary>
    ''' Zero means the id has not been loaded yet.
    ''' </summary>
    Public lIITTCASTIVA As Integer
    Public lIITSALDI As Integer

    ''' <summary>
    ''' Row indexes into the closing grid that SalvaChiusura and TestPreChiusura rely on.
    ''' ApriChiusura sets nRigaTotale to the last row.
    ''' </summary>
    Public nRigaPrelChius As Integer
    Public nRigaTotale As Integer

    Private Moduli_P As Integer
    Private ModuliExt_P As Integer
    Private ModuliSup_P As Integer
    Private ModuliSupExt_P As Integer
    Private ModuliPtn_P As Integer
    Private ModuliPtnExt_P As Integer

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


#Region "Init"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inizializza il componente
    ''' </summary>
    ''' <param name="App">Riferimento all'applicazione chiamante</param>
    ''' <param name="oCleLbmenu">Riferimento all'oggetto menu padre</param>
    ''' <param name="strTabella">Codice della tabella principale</param>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
        ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Only the default name is replaced, so a subclass that set its own keeps it. This must
        ' run before MyBase.Init.
        If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDRECHIC"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The base data object is used as CLDRECHIC and must be of that type.
        oCldChic = MyBase.ocldBase
        oCldChic.Init(oApp)
        Return True
    End Function

#End Region

#Region "Chiusura"

#Region " Procedure di caricamento "

    ''' <summary>
    ''' Splits the takings of closing lChiusura by document type, with one row per code in the fixed
    ''' order C,A,F,S,B,1,N,2. Rows "1" and "2" then receive the running sums.
    ''' </summary>
    Public Overridable Function GetSpaccatoPerDocumento(ByRef dttSpaccatoPerDocu As DataTable) As Boolean
        Dim strPrefissi As String = "C,A,F,S,B,1,N,2"
        Dim arrPrefissi As String() = strPrefissi.Split(","c)
        Dim dstSpac As DataSet = Nothing
        Dim drwS() As DataRow = Nothing
        Dim dttTempo As DataTable = Nothing

        Try


            oCldChic.GetSpaccatoPerDocumento(strDittaCorrente, GetPcName(False), lChiusura, dstSpac)
            dttSpaccatoPerDocu = New DataTable
            dttSpaccatoPerDocu = dstSpac.Tables("VALORE").Copy
            dttSpaccatoPerDocu.TableName = "RECHIUSCDOC"
            dttSpaccatoPerDocu.Columns.Add("cd_incdoc", GetType(Decimal))
            dttSpaccatoPerDocu.Columns.Add("cd_incsco", GetType(Decimal))
            dttSpaccatoPerDocu.Columns.Add("cd_noincdoc", GetType(Decimal))
            dttSpaccatoPerDocu.Columns.Add("cd_noincsco", GetType(Decimal))
            Dim i As Integer
            For i = 0 To arrPrefissi.Length - 1
                drwS = dttSpaccatoPerDocu.Select("cd_tipork = " & CStrSQL(arrPrefissi(i)))
                ' A missing type gets an empty row so that every Select(...)(0) below finds a row.
                If drwS.Length = 0 Then
                    dttSpaccatoPerDocu.Rows.Add()
                    dttSpaccatoPerDocu.Rows(dttSpaccatoPerDocu.Rows.Count - 1).Item("cd_tipork") = arrPrefissi(i)
                End If
            Next

            ' Every cd_tipork here must be one of the eight codes or already present in VALORE,
            ' because drwS(0) is read without a check.
            For i = 0 To dstSpac.Tables("INCASSATO").Rows.Count - 1
                With dstSpac.Tables("INCASSATO").Rows(i)
                    drwS = dttSpaccatoPerDocu.Select("cd_tipork = " & CStrSQL(.Item("cd_tipork")))
                    drwS(0).Item("cd_incdoc") = .Item("cd_incdoc")
                    drwS(0).Item("cd_incsco") = .Item("cd_incsco")
                    ' The amount not collected is the document value less the collected amount.
                    ' Example: cd_valdoc 100 and cd_incdoc 80 give cd_noincdoc 20. Types with no
                    ' INCASSATO row keep these columns empty.
                    drwS(0).Item("cd_noincdoc") = CLN__STD.NTSCDec(drwS(0).Item("cd_valdoc")) - CLN__STD.NTSCDec(.Item("cd_incdoc"))
                    drwS(0).Item("cd_noincsco") = CLN__STD.NTSCDec(drwS(0).Item("cd_valsco")) - CLN__STD.NTSCDec(.Item("cd_incsco"))
                End With
            Next
            ' devo riordinare il dataTable e alla fine devo inserire le fatture
            dttTempo = dttSpaccatoPerDocu.Clone
            ' The table is rebuilt in the order of arrPrefissi. Any cd_tipork in VALORE that is
            ' not one of the eight codes is dropped here.
            For i = 0 To arrPrefissi.Length - 1
                dttTempo.Rows.Add(dttSpaccatoPerDocu.Select("cd_tipork = " & CStrSQL(arrPrefissi(i)))(0).ItemArray)
            Next
            dttSpaccatoPerDocu = dttTempo

            ' These rows are selected after the rebuild, because dttTempo holds new row instances.
            Dim dtrFatture As DataRow = dttSpaccatoPerDocu.Select("cd_tipork = '1'")(0)
            Dim dtrNotaCredito As DataRow = dttSpaccatoPerDocu.Select("cd_tipork = '2'")(0)
            Dim strTipork As String
            ' After this loop row "1" holds its own amounts plus those of every other type except
            ' "N". Row "2" holds the same sum less the "N" amounts. Example: C 100, A 50 and N 20,
            ' with rows 1 and 2 empty, give cd_valdoc 150 on row "1" and 130 on row "2". The "N"
            ' document count is added while its amounts are subtracted.
            For i = 0 To dttSpaccatoPerDocu.Rows.Count - 1
                With dttSpaccatoPerDocu.Rows(i)
                    strTipork = CLN__STD.NTSCStr(.Item("cd_tipork"))
                    Select Case strTipork
                        Case "1", "2"
                        Case "N"
                            dtrNotaCredito("cd_totdoc") = NTSCInt(dtrNotaCredito("cd_totdoc")) + NTSCInt(.Item("cd_totdoc"))
                            dtrNotaCredito("cd_valdoc") = NTSCDec(dtrNotaCredito("cd_valdoc")) - NTSCDec(.Item("cd_valdoc"))
                            dtrNotaCredito("cd_valsco") = NTSCDec(dtrNotaCredito("cd_valsco")) - NTSCDec(.Item("cd_valsco"))
                            dtrNotaCredito("cd_incdoc") = NTSCDec(dtrNotaCredito("cd_incdoc")) - NTSCDec(.Item("cd_incdoc"))
                            dtrNotaCredito("cd_incsco") = NTSCDec(dtrNotaCredito("cd_incsco")) - NTSCDec(.Item("cd_incsco"))
                            dtrNotaCredito("cd_noincdoc") = NTSCDec(dtrNotaCredito("cd_noincdoc")) - NTSCDec(.Item("cd_noincdoc"))
                            dtrNotaCredito("cd_noincsco") = NTSCDec(dtrNotaCredito("cd_noincsco")) - NTSCDec(.Item("cd_noincsco"))
                        Case Else
                            dtrFatture("cd_totdoc") = NTSCInt(dtrFatture("cd_totdoc")) + NTSCInt(.Item("cd_totdoc"))
                            dtrFatture("cd_valdoc") = NTSCDec(dtrFatture("cd_valdoc")) + NTSCDec(.Item("cd_valdoc"))
                            dtrFatture("cd_valsco") = NTSCDec(dtrFatture("cd_valsco")) + NTSCDec(.Item("cd_valsco"))
                            dtrFatture("cd_incdoc") = NTSCDec(dtrFatture("cd_incdoc")) + NTSCDec(.Item("cd_incdoc"))
                            dtrFatture("cd_incsco") = NTSCDec(dtrFatture("cd_incsco")) + NTSCDec(.Item("cd_incsco"))
                            dtrFatture("cd_noincdoc") = NTSCDec(dtrFatture("cd_noincdoc")) + NTSCDec(.Item("cd_noincdoc"))
                            dtrFatture("cd_noincsco") = NTSCDec(dtrFatture("cd_noincsco")) + NTSCDec(.Item("cd_noincsco"))
                            dtrNotaCredito("cd_totdoc") = NTSCInt(dtrNotaCredito("cd_totdoc")) + NTSCInt(.Item("cd_totdoc"))
                            dtrNotaCredito("cd_valdoc") = NTSCDec(dtrNotaCredito("cd_valdoc")) + NTSCDec(.Item("cd_valdoc"))
                            dtrNotaCredito("cd_valsco") = NTSCDec(dtrNotaCredito("cd_valsco")) + NTSCDec(.Item("cd_valsco"))
                            dtrNotaCredito("cd_incdoc") = NTSCDec(dtrNotaCredito("cd_incdoc")) + NTSCDec(.Item("cd_incdoc"))
                            dtrNotaCredito("cd_incsco") = NTSCDec(dtrNotaCredito("cd_incsco")) + NTSCDec(.Item("cd_incsco"))
                            dtrNotaCredito("cd_noincdoc") = NTSCDec(dtrNotaCredito("cd_noincdoc")) + NTSCDec(.Item("cd_noincdoc"))
                            dtrNotaCredito("cd_noincsco") = NTSCDec(dtrNotaCredito("cd_noincsco")) + NTSCDec(.Item("cd_noincsco"))
                    End Select
                End With
            Next
            dttSpaccatoPerDocu.AcceptChanges()
            Return True
        Catch Err As Exception
            ' On failure the error is thrown, or it is raised as a remote event and the function
            ' returns False by default. The same pattern recurs in every method.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try


    End Function

    ''' <summary>
    ''' Appends a total row with ci_codiva 0 summing every rate. Example: taxable amounts of 100 and
    ''' 50 give 150.
    ''' </summary>
    Public Overridable Function GetSpaccatoPerIva(ByRef dttSpaccatoPerIva As DataTable) As Boolean
        Try
            oCldChic.GetSpaccatoPerIva(strDittaCorrente, GetPcName(False), lChiusura, dttSpaccatoPerIva)
            dttSpaccatoPerIva.Rows.Add()
            Dim drwTotalIva As DataRow = dttSpaccatoPerIva.Rows(dttSpaccatoPerIva.Rows.Count - 1)
            drwTotalIva("ci_codiva") = 0
            drwTotalIva("xx_desiva") = oApp.Tr(Me, 130269204536669640, "Totale")
            Dim i As Integer
            ' Count - 2 stops before the total row just added, so it does not count itself.
            For i = 0 To dttSpaccatoPerIva.Rows.Count - 2
                drwTotalIva("ci_impdoc") = NTSCDec(drwTotalIva("ci_impdoc")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_impdoc"))
                drwTotalIva("ci_ivadoc") = NTSCDec(drwTotalIva("ci_ivadoc")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_ivadoc"))
                drwTotalIva("ci_totdoc") = NTSCDec(drwTotalIva("ci_totdoc")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_totdoc"))
                drwTotalIva("ci_impsco") = NTSCDec(drwTotalIva("ci_impsco")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_impsco"))
                drwTotalIva("ci_ivasco") = NTSCDec(drwTotalIva("ci_ivasco")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_ivasco"))
                drwTotalIva("ci_totsco") = NTSCDec(drwTotalIva("ci_totsco")) + NTSCDec(dttSpaccatoPerIva.Rows(i).Item("ci_totsco"))
            Next
            drwTotalIva = Nothing
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try


    End Function

    ''' <summary>
    ''' "D" stands for the five sale types as a quoted SQL list, and a single code is quoted. Longer
    ''' strings are passed through unchanged, so they must already be a quoted SQL list.
    ''' </summary>
    Public Overridable Function DettDocu(ByVal strTipo As String, ByRef dttOut As DataTable) As Boolean
        Dim dIncassato As Decimal
        Dim dTotDoc As Decimal
        Dim dXxTotDoc As Decimal
        Try

            If strTipo = "D" Then
                strTipo = "'A', 'C', 'F', 'S', 'B'"
            Else
                If strTipo.Length = 1 Then strTipo = CLN__STD.CStrSQL(strTipo)
            End If

            If Not oCldChic.GetDettDocu(strDittaCorrente, GetPcName(False), strTipo, lChiusura, False, dttOut) Then
                Return False
            End If
            ' The total row, with tm_tipork "T", is added only when there are rows. Example:
            ' documents of 100 and 30 with an N of 20 give a total of 110.
            If dttOut.Rows.Count > 0 Then
                'Calcolo i totali prima di aggiungere la riga di totale, in modo da non 
                'essere influenzato dal totale stesso quando vengono sommate le righe
                Dim i As Integer
                For i = 0 To dttOut.Rows.Count - 1
                    With dttOut.Rows(i)
                        If CLN__STD.NTSCStr(.Item("tm_tipork")) = "N" Then
                            'le note di credito vanno sottratte dai totali
                            dTotDoc = dTotDoc - NTSCDec(.Item("tm_totdoc"))
                            dXxTotDoc = dXxTotDoc - NTSCDec(.Item("xx_totdoc"))
                            dIncassato = dIncassato - NTSCDec(.Item("xx_incassato"))
                        Else
                            dTotDoc = dTotDoc + NTSCDec(.Item("tm_totdoc"))
                            dXxTotDoc = dXxTotDoc + NTSCDec(.Item("xx_totdoc"))
                            dIncassato = dIncassato + NTSCDec(.Item("xx_incassato"))
                        End If
                    End With
                Next
                'ora inserisco la riga che rappresenta il totale generale, 
                'quindi non se ne dovrà preoccupare chi richiama 
                dttOut.Rows.Add()
                With dttOut.Rows(dttOut.Rows.Count - 1)
                    .Item("tm_totdoc") = dTotDoc
                    .Item("xx_totdoc") = dXxTotDoc
                    .Item("xx_incassato") = dIncassato
                    .Item("tm_tipork") = "T"
                End With
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The period fields must be set beforehand, for example by ApriChiusura.
    ''' </summary>
    Public Overridable Function DettCassa(ByVal strTipo As String, ByRef dttOut As DataTable) As Boolean
        Try
            If Not oCldChic.GetDettCassa(strDittaCorrente, GetPcName(False), strTipo, _
               dtDaDataChiu, dDaOraChiu, dtADataChiu, daOrachiu, dttOut) Then Return False

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The steps run in this order: pre-checks, removing the banknote columns, moving the card
    ''' totals, finding the register series, saving, then signalling the cash device through files.
    ''' nRigaPrelChius and nRigaTotale must index rows of dttChic.
    ''' </summary>
    Public Overridable Function SalvaChiusura(ByVal dttChic As DataTable, ByVal dttTotDoc As DataTable, ByVal dttSpacPerDoc As DataTable, ByVal dttSpacPerIva As DataTable) As Boolean
        Dim dttRecEC As New DataTable
        Dim dttTabrerec As New DataTable
        Dim dttRegistro As New DataTable
        Dim strNomeFileChius As String
        Dim strNomeFileSema As String
        Dim strChiusuraTastiera As String

        Dim strDirectoryFilePartenza As String
        Dim strNomeFileCompleto As String
        Dim strSerieChium As String = ""
        Dim swrFileChius As IO.StreamWriter = Nothing
        Dim i As Integer
        Dim arrPrelievo() As Object = Nothing, arrTotale() As Object = Nothing

        Try

            If Not TestPreChiusura(dttChic, dttTotDoc) Then Return False

            ' Relies on bAggiunteColonneBanconote from the last VerificaColonnePezziBanconote
            ' call, which must have been made on this same table.
            EliminaColonnePezziBanconote(dttTotDoc)

            'ora devo mettere la parte relativa al totale carte nel record 
            'del prelievo in chiusura
            'Ricalcolo il totale carte e il totale generale 

            'Ora vado a mettere nelle varie colonne i valori che non interessano per la chiusura 
            'ma che invece servono per il totale finale. Questo avviene perchè sulla stampa servono 
            'alcune informazioni e per non andare a fare una query più complicata mi conviene farlo 
            'qua.
            arrPrelievo = dttChic.Rows(nRigaPrelChius).ItemArray
            arrTotale = dttChic.Rows(nRigaTotale).ItemArray
            With dttChic.Rows(nRigaPrelChius)
                ' The card, debit card, financing and other totals move from the total row into
                ' the closing-withdrawal row. Its cd_totale grows by the same amounts. The lines
                ' below then zero them in the total row and take them off its cd_totale. Example:
                ' the total row has 500 with 120 in cards, and the withdrawal row has 300 with no
                ' card amounts. After the move the withdrawal row is 420 and the total row is 380,
                ' and their sum stays 800. Any card amounts already in the withdrawal row are
                ' overwritten and not counted.
                .Item("cd_cartecredito") = dttChic.Rows(nRigaTotale).Item("cd_cartecredito")
                .Item("cd_bancomat") = dttChic.Rows(nRigaTotale).Item("cd_bancomat")
                .Item("cd_finanziamento") = dttChic.Rows(nRigaTotale).Item("cd_finanziamento")
                .Item("cd_altro") = dttChic.Rows(nRigaTotale).Item("cd_altro")
                .Item("cd_totale") = CLN__STD.NTSCDec(.Item("cd_totale")) + CLN__STD.NTSCDec(.Item("cd_cartecredito")) +
                CLN__STD.NTSCDec(.Item("cd_bancomat")) + CLN__STD.NTSCDec(.Item("cd_finanziamento")) + CLN__STD.NTSCDec(.Item("cd_altro"))
            End With
            'A questo punto ci ho messo già tutti i valori 
            'e il resto della riga non mi interessa più. Quindi posso andare
            'ad azzerare i valori del totale relativo alla carta di credito, bancomat e finanziamento
            'nella riga totale 

            dttChic.Rows(nRigaTotale).Item("cd_cartecredito") = 0
            dttChic.Rows(nRigaTotale).Item("cd_bancomat") = 0
            dttChic.Rows(nRigaTotale).Item("cd_finanziamento") = 0
            dttChic.Rows(nRigaTotale).Item("cd_altro") = 0
            ' This subtracts the withdrawal row's values, which by now hold the total row's old
            ' amounts. So zeroing the total row's columns just above does not change the result.
            ' The copy must still come first.
            dttChic.Rows(nRigaTotale).Item("cd_totale") = CLN__STD.NTSCDec(dttChic.Rows(nRigaTotale).Item("cd_totale")) - _
                CLN__STD.NTSCDec(dttChic.Rows(nRigaPrelChius).Item("cd_cartecredito")) - _
                CLN__STD.NTSCDec(dttChic.Rows(nRigaPrelChius).Item("cd_bancomat")) - _
                CLN__STD.NTSCDec(dttChic.Rows(nRigaPrelChius).Item("cd_finanziamento")) - _
                CLN__STD.NTSCDec(dttChic.Rows(nRigaPrelChius).Item("cd_altro"))
            'Leggo dalla tabella dei registri cassa il codice del registro chiusura che deve 
            'essere quello usato come default per la scrittura.
            '******************************************************************************
            '*        Ricerca registro di scrittura chiusura
            '******************************************************************************

            oCldChic.ValCodiceDb(GetPcName(False), strDittaCorrente, "TABREPC", "S", "", dttTabrerec, "", "", "")
            ' A TABREPC record for this PC is required, because Rows(0) is read without a count
            ' check.
            oCldChic.ValCodiceDb(CLN__STD.NTSCStr(dttTabrerec.Rows(0).Item("tb_codrere")), strDittaCorrente, "TABRERE", "N", "", dttRegistro, "", "", "")
            If dttRegistro.Rows.Count > 0 Then
                ' dttRegistro is reused for the TABSTAB lookup. The series comes from that record,
                ' which must exist once a register was found. Without a register the series stays
                ' empty.
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(dttRegistro.Rows(0).Item("tb_codstab")), strDittaCorrente, "TABSTAB", "N", "", dttRegistro, "", "", "")
                strSerieChium = CLN__STD.NTSCStr(dttRegistro.Rows(0).Item("tb_seriedef"))
            End If

            ' strNomePc is the field, not GetPcName(False), so the caller must set it first.
            If Not oCldChic.SalvaChiusura(strDittaCorrente, strNomePc, dtDaDataChiu, dttTotDoc, dttChic, TrascodificaSerie(strSerieChium), lSerieChius, dttSpacPerDoc, dttSpacPerIva) Then Return False
            ' The closing number left in lSerieChius by the save becomes the current closing
            ' number, which RegistrazioneCorrispettivi and GetTotaleCorrispettivi use afterwards.
            lChiusura = lSerieChius
            'Devo controllare se devo scrivere il file 
            'Leggo la periferica
            oCldChic.ValCodiceDb(CLN__STD.NTSCStr(dttTabrerec.Rows(0).Item("tb_codreec")), strDittaCorrente, "TABREEC", "N", "", dttRecEC, "", "", "")

            ' With no device configured, the closing is already saved and nothing is signalled.
            ' The result is still True.
            If dttRecEC.Rows.Count = 0 Then Return True
            With dttRecEC.Rows(0)
                strDirectoryFilePartenza = CLN__STD.NTSCStr(.Item("tb_dirfile"))
                strNomeFileChius = CLN__STD.NTSCStr(.Item("tb_sanomefile"))
                strChiusuraTastiera = CLN__STD.NTSCStr(.Item("tb_chiucas"))
                strNomeFileSema = CLN__STD.NTSCStr(dttRecEC.Rows(0).Item("tb_safilesema"))
            End With

            ' If any of the four settings is blank, no file is written.
            If strDirectoryFilePartenza.Trim = "" Or strNomeFileChius.Trim = "" Or strChiusuraTastiera.Trim = "" Or strNomeFileSema.Trim = "" Then Return True

            Me.AddDirSep(strDirectoryFilePartenza)
            strDirectoryFilePartenza = strDirectoryFilePartenza & "\"
            strNomeFileCompleto = strDirectoryFilePartenza & strNomeFileChius

            'Attendo che il file di semaforo precedente sia stato elaborato
            For i = 0 To 20
                ' Waits for the previous semaphore to be consumed: up to 21 checks 250 ms apart,
                ' about 5.25 s in all. It then goes on whether or not the file is gone.
                If Not System.IO.File.Exists(strDirectoryFilePartenza & strNomeFileSema) Then
                    Exit For
                End If
                Threading.Thread.Sleep(250)
            Next i
            ' The old command file is deleted first, so the append-mode writer leaves only this
            ' one command line in it.
            If System.IO.File.Exists(strNomeFileCompleto) Then System.IO.File.Delete(strNomeFileCompleto)
            swrFileChius = New System.IO.StreamWriter(strNomeFileCompleto, True)
            swrFileChius.WriteLine(strChiusuraTastiera)
            swrFileChius.Flush()
            swrFileChius.Close()

            'Scrivo il file di semaforo
            Try
                ' A blank tb_cfgstr3 means SR_STARX.001 in the same directory is copied as the
                ' semaphore. Otherwise the setting's text is written. File.Copy without overwrite
                ' throws if the semaphore still exists.
                If CLN__STD.NTSCStr(dttRecEC.Rows(0).Item("tb_cfgstr3")).Trim = "" Then
                    System.IO.File.Copy(strDirectoryFilePartenza & "SR_STARX.001", strDirectoryFilePartenza & strNomeFileSema)
                Else
                    swrFileChius = New System.IO.StreamWriter(strDirectoryFilePartenza & strNomeFileSema, True)
                    swrFileChius.Write(CLN__STD.NTSCStr(dttRecEC.Rows(0).Item("tb_cfgstr3")))
                    swrFileChius.Flush()
                    swrFileChius.Close()
                End If
            Catch ex As Exception
                ' A semaphore error is only reported. The closing is saved by then, so the method
                ' still returns True.
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128693137477500000, "Errore durante la rimonima del file |" & _
                                                                   UCase(strDirectoryFilePartenza & "SR_STARX.001") & "| in |" & _
                                                                   UCase(strDirectoryFilePartenza & strNomeFileSema) & "|. ") & vbCrLf & vbCrLf & ex.Message))
            End Try


            Return True
        Catch Err As Exception
            ' A failed save leaves the withdrawal and total rows as they were, so that saving again moves the card takings again.
            If arrPrelievo IsNot Nothing Then dttChic.Rows(nRigaPrelChius).ItemArray = arrPrelievo : dttChic.Rows(nRigaTotale).ItemArray = arrTotale
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The register must have been opened, and no payment type on the total row may be negative.
    ''' </summary>
    Public Overridable Function TestPreChiusura(ByVal dttChic As DataTable, ByVal dttTotDoc As DataTable) As Boolean
        Dim i As Integer
        Dim dttApertura As New DataTable
        Try
            If Not VerificaApertura(dttApertura) Then
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129560600349218750, "Prima di effettuare la chiusura è necessario aver eseguito l'apertura di cassa.")))
                Return False
            End If

            'Devo ora verificare che non ci siano delle giacenze negative per qualche 
            'tipo di mezzo di pagamento.
            'Non permetto la chiusura se c'è un valore negativo 
            For i = 2 To dttChic.Columns.Count - 1
                ' Columns 0 and 1 are not checked. Cash and the grand total may be negative, while
                ' every other payment type on the total row must not be.
                If CLN__STD.NTSCDec(dttChic.Rows(nRigaTotale).Item(i)) < 0 And dttChic.Columns(i).ColumnName <> "cd_contanti" And dttChic.Columns(i).ColumnName <> "cd_totale" Then
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129615905254850890, "I totali spezzati per tipologia di pagamento non possono essere minori di 0." & vbCrLf & "Eseguire un movimento di rettifica per portare l'importo negativo a 0.")))
                    Return False
                End If
            Next
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    Public Overridable Function CancellaComande() As Boolean
        'In questo caso bisogna cancellare tutti i dati relativi
        'alle comande

        Try
            ' Uses the strNomePc field, which the caller must have set.
            If Not oCldChic.CancellaComande(strDittaCorrente, strNomePc) Then Return False
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Loads closing lProgr for reprinting. The period starts where the previous closing ended and
    ''' ends at dtChiusura and dOraChiusura. lChiusura and lSerieChius become lProgr.
    ''' </summary>
    Public Overridable Function ApriChiusura(ByVal lProgr As Integer, ByVal dtChiusura As Date, ByVal dOraChiusura As Decimal,
                                             ByRef dttOut As DataTable, ByRef dttTesta As DataTable, ByRef dttSpacPerDoc As DataTable,
                                             ByRef dttSpacPerIva As DataTable) As Boolean
        Dim dttDatiChius As New DataTable
        Dim i As Integer
        Dim drwTemp As DataRow
        Dim strCausale As String
        Dim j As Integer
        Try

            If Not oCldChic.ApriChiusura(strDittaCorrente, lProgr, dttOut, dttTesta, dttSpacPerDoc, dttSpacPerIva) Then Return False
            'Devo controllare il dataTable che esce fuori e mettere a posto nel caso in cui non sia 
            'corretto per la stampa successiva.
            'In particolare, controllo le colonne relative alle monete . Se non esistono le simulo.

            VerificaColonnePezziBanconote(dttTesta)
            ' The last row of dttOut is taken as the total row, so the data layer must return at
            ' least one row.
            nRigaTotale = dttOut.Rows.Count - 1
            'Questo valore serve mi serve per verificare qual è l'ultima riga da stampare e non considerarla
            'nella stampa del prelievo ma solo nel totale
            'Prima di proseguire io devo vedere quali sono le righe che verranno stampate tra le
            'operazioni di entrata e di uscita in modo da non stampare gli spazi
            dttOut.Columns.Add("xx_operaz")
            For i = 0 To dttOut.Rows.Count - 1
                drwTemp = dttOut.Rows(i)
                strCausale = CLN__STD.NTSCStr(drwTemp.Item("cd_causale"))
                Select Case strCausale
                    Case "S", "D", "V", "A", "I"
                        drwTemp.Item("xx_operaz") = "A"
                    Case "N", "F", "P", "E"
                        drwTemp.Item("xx_operaz") = "D"
                    Case "T"
                        drwTemp.Item("xx_operaz") = "N"
                End Select
            Next
            'Sostituisco gli zeri con DBNull.Value in modo che in stampa non vengano riportati
            For j = 4 To dttOut.Columns.Count - 2
                ' Columns from index 4 up to the second-last have zeros blanked to DBNull so they
                ' print empty. The -2 leaves out xx_operaz, which was added as the last column
                ' above, so that column must be added before this loop.
                For i = 0 To dttOut.Rows.Count - 1
                    If NTSCDec(dttOut.Rows(i)(j)) = 0 Then dttOut.Rows(i)(j) = DBNull.Value
                Next
            Next
            'Ora leggo il documento precedente
            If Not oCldChic.GetDataChiusuraPrecedente(strDittaCorrente, lProgr, strNomePc, dttDatiChius) Then Return False
            If dttDatiChius.Rows.Count > 0 Then
                dtDaDataChiu = CLN__STD.NTSCDate(dttDatiChius.Rows(0).Item("cc_dachiu"))
                dDaOraChiu = CLN__STD.NTSCDec(dttDatiChius.Rows(0).Item("cc_orachiu"))
                lChiusura = 0
            End If
            'Qui introduco le eventuali parti che devo aggiungere al dataTable. Questo perchè alcune browse
            'non sono legate direttamente ai dati del dataSet e mi necessita utilizzare colonne aggiuntive
            With dttTesta
                ' Adding these columns throws on a table that already has them, so dttTesta must
                ' come fresh from the data layer.
                .Columns.Add("xx_totale", GetType(Decimal))
                .Columns.Add("xx_cambio1", GetType(Decimal))
                .Columns.Add("xx_cambio2", GetType(Decimal))
                .Columns.Add("xx_cambio3", GetType(Decimal))
                .Columns.Add("xx_cambio4", GetType(Decimal))
                .Columns.Add("xx_cambio5", GetType(Decimal))
            End With
            ' dttTesta must hold at least one row.
            drwTemp = dttTesta.Rows(0)
            'ora devo mettere il totale relativo alla riga grande e che rappresenta il totale generale dell'incassato
            drwTemp("xx_totale") = dttOut.Rows(nRigaTotale).Item("cd_totale")
            'Adesso devo mettere i cambi delle varie valute presenti nella 
            'chiusura. Questo per evitare la ricerca all'indietro in fase di esecuzione della correzione importi 
            'infatti risparmio un altro accesso al DB
            If CLN__STD.NTSCInt(drwTemp.Item("cc_codvaluta1")) = 0 Then
                drwTemp("xx_cambio1") = 1
            Else
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(drwTemp.Item("cc_codvaluta1")), strDittaCorrente, _
                                    "TABVALU", "N", "", dttDatiChius, "", "", "")
                If dttDatiChius.Rows.Count > 0 Then drwTemp("xx_cambio1") = dttDatiChius.Rows(0).Item("tb_cambvenret")
            End If

            If CLN__STD.NTSCInt(drwTemp.Item("cc_codvaluta2")) = 0 Then
                drwTemp("xx_cambio2") = 1
            Else
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(drwTemp.Item("cc_codvaluta2")), strDittaCorrente, _
                                    "TABVALU", "N", "", dttDatiChius, "", "", "")
                If dttDatiChius.Rows.Count > 0 Then drwTemp("xx_cambio2") = dttDatiChius.Rows(0).Item("tb_cambvenret")
            End If

            If CLN__STD.NTSCInt(drwTemp.Item("cc_codvaluta3")) = 0 Then
                drwTemp("xx_cambio3") = 1
            Else
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(drwTemp.Item("cc_codvaluta3")), strDittaCorrente, _
                                    "TABVALU", "N", "", dttDatiChius, "", "", "")
                If dttDatiChius.Rows.Count > 0 Then drwTemp("xx_cambio3") = dttDatiChius.Rows(0).Item("tb_cambvenret")
            End If

            If CLN__STD.NTSCInt(drwTemp.Item("cc_codvaluta4")) = 0 Then
                drwTemp("xx_cambio4") = 1
            Else
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(drwTemp.Item("cc_codvaluta4")), strDittaCorrente, _
                                    "TABVALU", "N", "", dttDatiChius, "", "", "")
                If dttDatiChius.Rows.Count > 0 Then drwTemp("xx_cambio4") = dttDatiChius.Rows(0).Item("tb_cambvenret")
            End If

            If CLN__STD.NTSCInt(drwTemp.Item("cc_codvaluta5")) = 0 Then
                drwTemp("xx_cambio5") = 1
            Else
                oCldChic.ValCodiceDb(CLN__STD.NTSCStr(drwTemp.Item("cc_codvaluta5")), strDittaCorrente, _
                                    "TABVALU", "N", "", dttDatiChius, "", "", "")
                If dttDatiChius.Rows.Count > 0 Then drwTemp("xx_cambio5") = dttDatiChius.Rows(0).Item("tb_cambvenret")
            End If
            drwTemp = Nothing
            dtADataChiu = dtChiusura
            daOrachiu = dOraChiusura
            lChiusura = lProgr
            lSerieChius = lProgr
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    Public Overridable Function RegistrazioneCorrispettivi() As Boolean

        'Devo registrare solo i corrispettivi 
        'Inoltre non devo registrare tutte le casse come accadeva una volta. Cioè, prima tutte le chiusure generavano delle 
        'registrazioni contabili e veniva creato un movimento di giroconto su tutte le casse, anche se non ce n'erano li per rientrare dal versamento
        Try
            ' Instance ids are fetched once and kept, with 0 meaning not yet loaded.
            If lIITTCASTIVA = 0 Then lIITTCASTIVA = oCldChic.GetTblInstId("TTCASTIVA", False)
            If lIITSALDI = 0 Then lIITSALDI = oCldChic.GetTblInstId("TSALDI", False)

            ' Only type 'C' is posted, already quoted as SQL, for closing lChiusura.
            Return oCldChic.RegistrazioneCorrispettivi(strDittaCorrente, lIITTCASTIVA, lIITSALDI, GetPcName(False), "'C'", lChiusura)

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    Public Overridable Function SvuotaTabelle() As Boolean
        'Una volta eseguite le registrazioni contabili (anche nel caso in cui non vengono eseguite per assenza
        'di argomenti per le registrazioni) è ora necessario svuotare le tabelle temporanee
        Try
            ' Uses the ids loaded by RegistrazioneCorrispettivi. If that has not run, both are
            ' still 0 here.
            Return oCldChic.SvuotaTabelle(lIITTCASTIVA, lIITSALDI)

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    Public Overridable Function GetTotaleCorrispettivi(ByRef dttTotCorr As DataTable) As Boolean
        Try
            ' Depends on strNomePc, dtDaDataChiu and lChiusura having been set by the caller or by
            ' an earlier call.
            Return oCldChic.GetTotaleCorrispettivi(strDittaCorrente, strNomePc, dtDaDataChiu, lChiusura, dttTotCorr)

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    ''' <summary>
    ''' Maps a causal to a fixed row of the closing grid. Unlisted causals, and any error, give -1.
    ''' Rows 0, 2 and 3 are never returned.
    ''' </summary>
    Public Overridable Function RitornaRigaDaCausale(ByVal strCausale As String) As Integer
        Dim nRiga As Integer = -1
        Try

            Select Case strCausale
                Case "V"
                    'Riga degli acconti ricevuti
                    nRiga = 1
                Case "I"
                    nRiga = 4
                Case "E" 'Accantonato ma non registrato.
                    nRiga = 5
                Case "A"
                    'Contanti incassati
                    nRiga = 6
                Case "P"
                    'Corrispettivi
                    nRiga = 7
                Case "F"
                    'Riga dei compensi dovuti alle vendite
                    nRiga = 8
            End Select
            Return nRiga
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Each non-zero amount overwrites the matching payment column and is not added to it. Zero
    ''' amounts leave the column as it was, and unknown types are ignored.
    ''' </summary>
    Public Overridable Sub AggiornaImporti(ByVal dttDati As DataTable, ByRef dtrRigaChiusura As DataRow)
        'In dttDati c'è già l'importo relativo alla riga. Aggiorno la riga con quello valore. Alla fine viene salvata
        Dim i As Integer
        Dim drwTemp As DataRow
        Dim strMezzo As String
        Try
            For i = 0 To dttDati.Rows.Count - 1
                drwTemp = dttDati.Rows(i)
                If CLN__STD.NTSCDec(drwTemp.Item("xx_importo")) = 0 Then Continue For
                strMezzo = CLN__STD.NTSCStr(drwTemp.Item("xx_tipo"))
                Select Case strMezzo
                    Case "C"
                        dtrRigaChiusura.Item("cd_contanti") = drwTemp.Item("xx_importo")
                    Case "A"
                        dtrRigaChiusura.Item("cd_assegni") = drwTemp.Item("xx_importo")
                    Case "V"
                        dtrRigaChiusura.Item("cd_cartecredito") = drwTemp.Item("xx_importo")
                    Case "B"
                        dtrRigaChiusura.Item("cd_bancomat") = drwTemp.Item("xx_importo")
                    Case "F"
                        dtrRigaChiusura.Item("cd_finanziamento") = drwTemp.Item("xx_importo")
                    Case "Z"
                        dtrRigaChiusura.Item("cd_altro") = drwTemp.Item("xx_importo")
                    Case "P"
                        dtrRigaChiusura.Item("cd_buonipasto") = drwTemp.Item("xx_importo")
                    Case "T"
                        dtrRigaChiusura.Item("cd_tessera") = drwTemp.Item("xx_importo")
                End Select
            Next
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Up to five foreign currencies are allowed. A currency goes to the slot already holding its
    ''' code, or else to the first slot with code 0, which it then claims in the totals row. Once
    ''' all five slots hold other codes, the amount is not stored.
    ''' </summary>
    Public Overridable Sub AssegnaValuta(ByVal dttDati As DataTable, ByRef dtrRigaChiusura As DataRow, ByRef dtrRigaTotali As DataRow)
        'Assegna gli importi in valuta ai campi della riga di chiusura
        Dim i As Integer
        Dim j As Integer
        Dim drwTemp As DataRow

        Try
            For i = 0 To dttDati.Rows.Count - 1
                drwTemp = dttDati.Rows(i)
                'qua ci faccio il giro su tutti i tipi di moneta estera 
                For j = 1 To 5
                    If CLN__STD.NTSCInt(dtrRigaTotali.Item("cc_codvaluta" & j)) = CLN__STD.NTSCInt(drwTemp.Item("xx_tipo")) Then
                        dtrRigaChiusura.Item("cd_contval" & j) = drwTemp.Item("xx_importo")
                        Exit For
                    ElseIf CLN__STD.NTSCInt(dtrRigaTotali.Item("cc_codvaluta" & j)) = 0 Then
                        dtrRigaTotali.Item("cc_codvaluta" & j) = CLN__STD.NTSCInt(drwTemp.Item("xx_tipo"))
                        dtrRigaChiusura.Item("cd_contval" & j) = drwTemp.Item("xx_importo")
                        Exit For
                    End If
                Next
            Next

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    Public Overridable Sub VerificaColonnePezziBanconote(ByVal dttTabella As DataTable)
        'Verifico che siano presenti i campi per la gestione della 
        'visualizzazione dei pezzi per le banconote. Nel caso in cui non siano presenti li creo
        'e indico il fatto che ho creato dei campi in più per la tabella.
        'Verifico se c'è almeno una di queste colonne, se ci sono allora non faccio nulla
        Try
            ' The presence of cc_euro01 alone decides. If it exists, the other fourteen columns
            ' are assumed present too.
            If Not dttTabella.Columns.Contains("cc_euro01") Then
                dttTabella.Columns.Add("cc_cent01", GetType(Integer))
                dttTabella.Columns.Add("cc_cent02", GetType(Integer))
                dttTabella.Columns.Add("cc_cent05", GetType(Integer))
                dttTabella.Columns.Add("cc_cent10", GetType(Integer))
                dttTabella.Columns.Add("cc_cent20", GetType(Integer))
                dttTabella.Columns.Add("cc_cent50", GetType(Integer))
                dttTabella.Columns.Add("cc_euro01", GetType(Integer))
                dttTabella.Columns.Add("cc_euro02", GetType(Integer))
                dttTabella.Columns.Add("cc_euro05", GetType(Integer))
                dttTabella.Columns.Add("cc_euro10", GetType(Integer))
                dttTabella.Columns.Add("cc_euro20", GetType(Integer))
                dttTabella.Columns.Add("cc_euro50", GetType(Integer))
                dttTabella.Columns.Add("cc_euro100", GetType(Integer))
                dttTabella.Columns.Add("cc_euro200", GetType(Integer))
                dttTabella.Columns.Add("cc_euro500", GetType(Integer))
                ' The flag records that the columns were added here, so
                ' EliminaColonnePezziBanconote removes them before saving.
                dttTabella.AcceptChanges()
                bAggiunteColonneBanconote = True
            Else
                bAggiunteColonneBanconote = False
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Sub EliminaColonnePezziBanconote(ByVal dttTabella As DataTable)
        Try
            ' Columns.Remove throws for a column that is absent, so this must only run on the
            ' table that received the columns.
            If bAggiunteColonneBanconote Then
                'Se filtro quello che mi interessa non ho problemi di colonne
                'in più quando salvo.
                dttTabella.Columns.Remove("cc_cent01")
                dttTabella.Columns.Remove("cc_cent02")
                dttTabella.Columns.Remove("cc_cent05")
                dttTabella.Columns.Remove("cc_cent10")
                dttTabella.Columns.Remove("cc_cent20")
                dttTabella.Columns.Remove("cc_cent50")
                dttTabella.Columns.Remove("cc_euro01")
                dttTabella.Columns.Remove("cc_euro02")
                dttTabella.Columns.Remove("cc_euro05")
                dttTabella.Columns.Remove("cc_euro10")
                dttTabella.Columns.Remove("cc_euro20")
                dttTabella.Columns.Remove("cc_euro50")
                dttTabella.Columns.Remove("cc_euro100")
                dttTabella.Columns.Remove("cc_euro200")
                dttTabella.Columns.Remove("cc_euro500")
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function Cerca(ByVal dttIn As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim dttTemp As New DataTable
        Dim drwOut As DataRow
        Dim strNomePc As String
        Try

            ' This local variable hides the strNomePc field.
            strNomePc = GetPcName(False)

            If Not oCldChic.Cerca(strDittaCorrente, strNomePc, dttIn, dttOut) Then Return False


            dttOut.Columns.Add("xx_datapertura", GetType(Date))
            dttOut.Columns.Add("xx_orapertura", GetType(Decimal))
            ' Opening date and time are filled, one query per closing, only when dttIn is given.
            ' Otherwise the added columns stay empty.
            If dttIn Is Nothing = False Then

                For Each drwOut In dttOut.Rows

                    oCldChic.CercaApertura(strDittaCorrente, NTSCInt(drwOut("cc_progr")), strNomePc, dttTemp)
                    If dttTemp.Rows.Count > 0 Then
                        drwOut("xx_datapertura") = dttTemp.Rows(0)("mc_datmov")
                        drwOut("xx_orapertura") = dttTemp.Rows(0)("mc_oramovi")
                    End If
                Next
            End If

            dttOut.AcceptChanges()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region

End Class
#End Region
