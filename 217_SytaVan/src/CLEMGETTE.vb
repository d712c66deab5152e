' Prepares the rows for a label-printing run and supports editing a table of serial-number labels.
' LeggiTable fills dttOut by one of four routes: an article filter, a list, a range of warehouse
' documents, or rows from the terminal collector in dttTc. RiempiTmpTable then walks dttOut and
' works out, for each row, the label count, the prices and the barcode. It writes every label
' through the oCldEtte data object and stops at 30,000 labels (MaxStampe). ApriEtba must run
' before EtbaTestPreSalva, EtbaSalva and the column handlers, because it fills dsEtbaShared and
' hooks those handlers. Most methods either rethrow an error as NTSException or raise it as a
' remote event, depending on GestErrorCallThrow.
Imports System.Data.Common
Imports System.Reflection
Imports System.Collections
Imports System.ComponentModel
Imports SytaVan.CLN__STD
Imports SytaVan.NTSCalcManager
Imports SytaVan.NTSLabelValues

''' <summary>
''' Business class over CLE__BASE. All database work goes through oCldEtte, the data object created
''' by the base Init and used here as a CLDMGETTE. Every data call is passed strDittaCorrente, which
''' Init sets.
''' </summary>
Public Class CLEMGETTE
    Inherits CLE__BASE
    '-------------------------------------------------------------------------------------------------------
    Public oCldEtte As CLDMGETTE
    Public dsEtbaShared As DataSet 'Utilizzato dalle cls ETBA x rispondere al chiamante
    Public bDaTc As Boolean = False ' Dati provenienti dal terminal collector
    ''' <summary>
    ''' Terminal-collector rows. LeggiTable reads each row's xx_tagl and xx_qta when strOrigine is
    ''' "A" and bDaTc is True.
    ''' </summary>
    Public dttTc As DataTable
    '-----------------------------------
    Dim Moduli_P As Integer = 36
    ''' <summary>
    ''' Backing values for the read-only Moduli properties below. They are fixed here and can only
    ''' be read from outside the class.
    ''' </summary>
    Dim ModuliExt_P As Integer = 4096
    Dim ModuliSup_P As Integer = 0
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0
    '-------------------------------------------------------------------------------------------------------
    ' TIPI DI MODULI Modificare SOLO il Modulo Principale con il valore comprensivo dei moduli aggiunti
    Public ReadOnly Property Moduli() As Integer
        Get
            ' Returns the value held in Moduli_P. No setter exists, so the value can be changed
            ' only in the field initialiser.
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The data-object name must be replaced before MyBase.Init runs. The cast to CLDMGETTE on
        ' the next lines expects ocldBase to be of that type, so a default BD__BASE name would
        ' make that cast fail.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGETTE"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldEtte = CType(ocldBase, CLDMGETTE)
        ' The typed data object gets its own Init with the application object. Only after this are
        ' the oCldEtte calls in the rest of the class usable.
        oCldEtte.Init(oApp)
        ' Saves the current company from the application object. Every later query receives it as
        ' strDittaCorrente.
        strDittaCorrente = oApp.Ditta
        Return True
    End Function

    ''' <summary>
    ''' Creates the commercial-conditions calculator through NTSIstanziaDll, using the application's
    ''' server and network directories. RiempiTmpTable calls it once per run when prices are wanted.
    ''' </summary>
    Public Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Dim oTmp As Object
        Dim strErrore As String
        Try
            strErrore = ""
            oTmp = Nothing
            ' NTSIstanziaDll returns False and fills strErrore when the object cannot be created.
            ' The text of strErrore is then carried into the exception message below.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGETTE", "BN__STD.NTSCondCommerciali", oTmp, strErrore, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            End If
            ' On success oTmp holds the created instance, and it is handed back typed as
            ' NTSCondCommerciali.
            Return CType(oTmp, NTSCondCommerciali)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    '--------------------------------------------------------------------------------
    Public Overridable Function InserDatiTT() As Boolean
        ' -----------------------------------------
        Dim dsDatiTT As DataSet = Nothing
        Dim strTable As String = ""
        Dim strRetMess As String = ""
        ' -----------------------------------------
        Try
            ' Returns True at once, without reading or writing anything.
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try
    End Function
    '--------------------------------------------------------------------------------
    Public Overridable Function ValidaCodice(ByVal strCod As String, ByVal strTipo As String, ByVal strTabella As String, ByRef strDesc As String) As Boolean
        Try
            ' Checks that strCod exists in strTabella for the current company. strTipo is passed
            ' through to ValCodiceDb, and strDesc is filled by reference with whatever description
            ' it returns. No result table is requested.
            Return oCldEtte.ValCodiceDb(strCod, strDittaCorrente, strTabella, strTipo, strDesc, Nothing, "", "", "")
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads the rows of one warehouse document, identified by type, year, series and number, into
    ''' dttTmp.
    ''' </summary>
    Public Overridable Function DaMagazzino(ByVal strDoc As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumDoc As Integer, ByRef dttTmp As DataTable) As Boolean
        Try
            oCldEtte.LeggiDatiMagaz(strDittaCorrente, strDoc, lAnno, strSerie, lNumDoc, dttTmp)
            ' An empty result means no such document. The table is disposed, the user gets a
            ' "document not found" message, and False tells the caller not to use dttTmp.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Dispose()
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128662863951718750, "Documento di magazzino non trovato.")))
                Return False
            End If
            '--------------------------------------------------------------
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as DaMagazzino, but reads order rows through LeggiDatiOrdini and shows an
    ''' "order not found" message when nothing matches.
    ''' </summary>
    Public Overridable Function DaOrdini(ByVal strDoc As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumDoc As Integer, ByRef dttTmp As DataTable) As Boolean
        Try
            oCldEtte.LeggiDatiOrdini(strDittaCorrente, strDoc, lAnno, strSerie, lNumDoc, dttTmp)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Dispose()
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128662863917031250, "Ordine non trovato")))  'caso di inserimento chiave non presente
                Return False
            End If
            '--------------------------------------------------------------
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fills dttOut with the rows that labels will be made for. Which route is taken depends on
    ''' strOrigine and bDaTc. bDaDoc and bDocMagazz are set only on the document route. An
    ''' strOrigine value outside the four handled cases leaves dttOut untouched and still returns
    ''' True.
    ''' </summary>
    Public Overridable Function LeggiTable(ByVal strOrigine As String, ByVal bBD_DaCodarfo As Boolean, ByVal strArtico As String, ByVal strArticoli As String, ByVal strWhereArtico As String, ByVal lLista As Integer, ByVal strTipodoc As String, ByVal bCreaBarcode As Boolean, ByVal lDaclie As Integer, ByVal lAclie As Integer, ByVal dtDadata As Date, ByVal dtAdata As Date, ByVal lDaanno As Integer, ByVal lAanno As Integer, ByVal strDaserie As String, ByVal strAserie As String, ByVal lDanumero As Integer, ByVal lAnumero As Integer, ByVal lDariga As Integer, ByVal lAriga As Integer, ByVal bColli As Boolean, ByRef dttOut As DataTable, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable, ByRef bDocMagazz As Boolean, ByRef bDaDoc As Boolean, ByRef strCode As String, ByRef strCodartList As String, ByRef strCodart As String, ByRef bAvvisare As Boolean) As Boolean
        Try
            ' A "LABEL" event carries progress text for the caller to show, not an error.
            ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129030099551738143, "Preparazione dati in corso...")))
            '----------------------------------
            If strOrigine = "A" And Not Me.bDaTc Then
                oCldEtte.SelezionaArtico(strDittaCorrente, bBD_DaCodarfo, strArtico, strArticoli, strWhereArtico, dttOut)
                If dttOut.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129030099020151829, "Nessun articolo selezionato.")))
                    Return False
                End If
                '----------------------------------
            ElseIf strOrigine = "L" Then
                ' List route: the rows of list number lLista. An empty list stops the run with a
                ' message and returns False.
                oCldEtte.SelezionaLista(strDittaCorrente, lLista, dttOut)
                If dttOut.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129030099223129672, "Nessun articolo selezionato.")))
                    Return False
                End If
                '----------------------------------
            ElseIf strOrigine = "M" Then
                ' Document route. This flag tells the caller that the rows came from documents.
                bDaDoc = True
                '-------------------------------------
                Select Case strTipodoc
                    ' These document-type codes count as warehouse documents and the next group
                    ' does not. Any other code leaves bDocMagazz with the value the caller passed
                    ' in.
                    Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z", "W"
                        bDocMagazz = True
                    Case "$", "H", "O", "Q", "R", "V", "X", "Y"
                        bDocMagazz = False
                    Case Else
                End Select
                ' Before the document rows are read for printing, barcodes missing from the
                ' documents in range are created. The code for each is the article code plus
                ' "-quantity" when the pack quantity is over 1.
                If bCreaBarcode Then
                    Dim lQuantity As Decimal
                    '------------------------------------------------------------------------------------
                    ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 128665635980657051, "Creazione barcode mancanti in corso...")))
                    ' SelezionaMagazzino returns False on failure. SvuotaDtt then disposes all
                    ' three tables and returns False.
                    If Not oCldEtte.SelezionaMagazzino(strDittaCorrente, strTipodoc, lDaclie, lAclie, dtDadata, dtAdata, lDaanno, lAanno, strDaserie, strAserie, lDanumero, lAnumero, lDariga, lAriga, bDocMagazz, dttOut) Then
                        Return SvuotaDtt(dttOut, dttTmp, dttTmp2)

                    Else
                        '----------------------------------------------------------------
                        For lIndex As Integer = 0 To dttOut.Rows.Count - 1
                            ' A pack quantity of zero counts as 1, so it adds no suffix. For
                            ' example, Qtacon2 = 0 gives quantity 1 and a barcode equal to the
                            ' bare article code.
                            If CLN__STD.NTSCDec(dttOut.Rows(lIndex).Item("Qtacon2")) = 0 Then
                                lQuantity = 1
                            Else
                                lQuantity = CLN__STD.NTSCDec(dttOut.Rows(lIndex).Item("QtaCon2"))
                            End If
                            '---------------------------
                            strCode = CLN__STD.NTSCStr(dttOut.Rows(lIndex).Item("Codart")) 'Composizione barcode = Articolo-Qta
                            ' For example, article "AB12" with Qtacon2 = 6 gives "AB12-6". A
                            ' fractional quantity such as 0.5 is not above 1, so it gives just
                            ' "AB12".
                            If lQuantity > 1 Then
                                '--------------------------------------------
                                strCode = strCode & "-" & NTSCInt(lQuantity)
                            End If
                            '---------------------------
                            strCode = Left(strCode, 18)
                            '----------------------------
                            If Me.oCldEtte.IsInBarcode(NTSCStr(dttOut.Rows(lIndex).Item("Codart")), strCode, dttTmp) = False Then
                                If dttTmp.Rows.Count <> 0 Then
                                    If UCase(NTSCStr(dttOut.Rows(lIndex).Item("Codart"))) = UCase(NTSCStr(dttTmp.Rows(0).Item("bc_codart"))) Then
                                        ' MakeBarcode records the code with the document date, the
                                        ' unit of measure and the quantity. A failure abandons the
                                        ' whole run after the tables are disposed.
                                        If Not oCldEtte.MakeBarcode(strDittaCorrente, NTSCStr(dttOut.Rows(lIndex).Item("Codart")), NTSCDate(dttOut.Rows(lIndex).Item("DtDoc")), strCode, NTSCStr(dttOut.Rows(lIndex).Item("UMP")), lQuantity) Then
                                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                                        End If
                                    Else
                                        ' The barcode is already tied to a different article. The
                                        ' user is warned and the loop goes on to the next row
                                        ' without creating it.
                                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665731569807988, "Attenzione! il codice a barre '|" & UCase(strCode) & "|' che si stà inserendo sull'articolo '|" & UCase(strCodart) & "|', risulta già associato all'articolo '|" & UCase(NTSCStr(dttTmp.Rows(0).Item("bc_codart"))) & "|'. Codice a barre non creato.")))
                                    End If
                                End If
                            End If
                        Next
                        ' After the barcode step, the progress label is reset to the general
                        ' preparation message.
                        ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129030099342197506, "Preparazione dati in corso...")))
                    End If

                End If
                '--------------------------------------------------------------
                dttOut = Nothing
                ' dttOut was set to Nothing on the line above, so the barcode-creation rows are
                ' dropped and the document rows are read again. bColli is passed through to this
                ' query.
                If Not oCldEtte.SelezionaDaDocMaga(strDittaCorrente, strTipodoc, lDaclie, lAclie, dtDadata, dtAdata, lDaanno, lAanno, strDaserie, strAserie, lDanumero, lAnumero, lDariga, lAriga, bDocMagazz, bColli, dttOut) Then
                    Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                End If
                ' Zero matching document rows is treated as "nothing selected", not as an error,
                ' so no disposal happens here.
                If dttOut.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129030099382980583, "Nessun articolo selezionato.")))
                    Return False
                End If
                '----------------------------------
            ElseIf strOrigine = "A" And Me.bDaTc Then
                ' Terminal-collector route. The article query runs with bBD_DaCodarfo forced off,
                ' and its first row is used as a template for one row per collected size.
                oCldEtte.SelezionaArtico(strDittaCorrente, False, strArtico, strArticoli, strWhereArtico, dttOut)
                ' The two columns added here hold the size and quantity copied from dttTc.
                ' RiempiTmpTable reads them when building the barcode and the label count.
                dttOut.Columns.Add("xx_tagl")
                dttOut.Columns.Add("xx_qta")
                dttOut.AcceptChanges()
                ' Example: dttTc rows (S, 2), (M, 0), (L, 1) add two copies of the template, S
                ' with quantity 2 and L with quantity 1. The M row is skipped because its quantity
                ' is zero.
                For lIndex As Integer = 0 To Me.dttTc.Rows.Count - 1
                    If NTSCInt(Me.dttTc.Rows(lIndex).Item("xx_qta")) <> 0 Then 'Se la quantità non è zero inserisco un rigo
                        ' ImportRow copies the template row to the end of the table, so the newest
                        ' copy is always at Rows.Count - 1. This route expects the article query
                        ' to have returned at least one row.
                        dttOut.ImportRow(dttOut.Rows(0))
                        dttOut.Rows(dttOut.Rows.Count - 1).Item("xx_tagl") = NTSCStr(Me.dttTc.Rows(lIndex).Item("xx_tagl"))
                        dttOut.Rows(dttOut.Rows.Count - 1).Item("xx_qta") = NTSCInt(Me.dttTc.Rows(lIndex).Item("xx_qta"))
                    End If
                Next
                ' Removes the template row. AcceptChanges then makes the deletion final, so only
                ' the copies stay.
                dttOut.Rows(0).Delete()
                dttOut.AcceptChanges()
            End If
            '-----------------------
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The shortest overload. It calls the next overload with zero extra labels per size
    ''' (nEtichetteAggPerTC = 0).
    ''' </summary>
    Public Overridable Function RiempiTmpTable(ByVal bPrezzi As Boolean, ByVal bDatamod As Boolean, ByVal dtDatamod As Date, ByVal bSolobar As Boolean, ByVal strSolobar As String, ByVal strUmBC As String, ByVal bArtbar As Boolean, ByVal strOrigine As String, ByVal bBD_DaCodarfo As Boolean, ByVal lLista As Integer, ByVal bColli As Boolean, ByVal bNEtichetteBarCode As Boolean, ByVal bPrezzival As Boolean, ByVal lListino As Integer, ByVal dtValidita As Date, ByVal lValuta As Integer, ByVal bMoltdiv As Boolean, ByVal strQualeOpt As String, ByVal bMisura1 As Boolean, ByVal lNumMolt As Integer, ByVal bDividiQuantConfez As Boolean, ByVal lIIstMatr As Integer, ByVal lIIstMats As Integer, ByVal bUsaTtstMatr As Boolean, ByVal lNumEtiche As Integer, ByVal nBD_Listino As Integer, ByVal bModTCO As Boolean, ByVal strTaglia As String, ByVal lIIstMatrTmp As Integer, ByVal bStampaNegativi As Boolean, ByRef dttOut As DataTable, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable, ByRef bDocMagazz As Boolean, ByRef bDaDoc As Boolean, ByRef strCode As String, ByRef strCodartList As String, ByRef strCodart As String, ByRef bAvvisare As Boolean) As Boolean
        Try
            ' The trailing 0 is nEtichetteAggPerTC. The ByRef outputs flow back to this caller
            ' through the chained calls.
            Return RiempiTmpTable(bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, bColli, bNEtichetteBarCode, bPrezzival, lListino, dtValidita, lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, lNumEtiche, nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, strCode, strCodartList, strCodart, bAvvisare, 0)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    '--------------------------------------------------------------------------------
    Public Overridable Function RiempiTmpTable(ByVal bPrezzi As Boolean, ByVal bDatamod As Boolean, ByVal dtDatamod As Date, ByVal bSolobar As Boolean, ByVal strSolobar As String, ByVal strUmBC As String, ByVal bArtbar As Boolean, ByVal strOrigine As String, ByVal bBD_DaCodarfo As Boolean, ByVal lLista As Integer, ByVal bColli As Boolean, ByVal bNEtichetteBarCode As Boolean, ByVal bPrezzival As Boolean, ByVal lListino As Integer, ByVal dtValidita As Date, ByVal lValuta As Integer, ByVal bMoltdiv As Boolean, ByVal strQualeOpt As String, ByVal bMisura1 As Boolean, ByVal lNumMolt As Integer, ByVal bDividiQuantConfez As Boolean, ByVal lIIstMatr As Integer, ByVal lIIstMats As Integer, ByVal bUsaTtstMatr As Boolean, ByVal lNumEtiche As Integer, ByVal nBD_Listino As Integer, ByVal bModTCO As Boolean, ByVal strTaglia As String, ByVal lIIstMatrTmp As Integer, ByVal bStampaNegativi As Boolean, ByRef dttOut As DataTable, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable, ByRef bDocMagazz As Boolean, ByRef bDaDoc As Boolean, ByRef strCode As String, ByRef strCodartList As String, ByRef strCodart As String, ByRef bAvvisare As Boolean, ByVal nEtichetteAggPerTC As Integer) As Boolean
        Try
            Dim oArgs As Object = Nothing
            ' Every argument goes into one list in signature order. A custom class reached through
            ' CheckInvokeCustomFunction can then read it and write back to it. Positions 30 to 38
            ' are the ByRef outputs, from dttOut up to bAvvisare.
            Dim oGenerics As System.Collections.ArrayList = New System.Collections.ArrayList(New Object() {bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, bColli, bNEtichetteBarCode, bPrezzival, lListino, dtValidita, lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, lNumEtiche, nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, strCode, strCodartList, strCodart, bAvvisare, nEtichetteAggPerTC})
            ' When a custom implementation handles the call, its results are copied back from the
            ' list. They are not computed here, and oArgs becomes the Boolean result.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, oGenerics, oArgs) Then
                dttOut = oGenerics.Item(30)
                dttTmp = oGenerics.Item(31)
                dttTmp2 = oGenerics.Item(32)
                bDocMagazz = oGenerics.Item(33)
                bDaDoc = oGenerics.Item(34)
                strCode = CLN__STD.NTSCStr(oGenerics.Item(35))
                strCodartList = CLN__STD.NTSCStr(oGenerics.Item(36))
                strCodart = CLN__STD.NTSCStr(oGenerics.Item(37))
                bAvvisare = oGenerics.Item(38)
                Return oArgs
            End If
            ' Without a custom handler, this moves on to the next overload with bUsaNoteDaLista
            ' set to True. Callers of this overload therefore always get label counts from the
            ' list notes.
            Return RiempiTmpTable(bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, bColli, bNEtichetteBarCode, bPrezzival, lListino, dtValidita, lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, lNumEtiche, nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, strCode, strCodartList, strCodart, bAvvisare, nEtichetteAggPerTC, True)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Overload that adds bUsaNoteDaLista. It offers the call to a custom class, then falls through
    ''' to the full version with price-class discounts turned off.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(ByVal bPrezzi As Boolean, ByVal bDatamod As Boolean, ByVal dtDatamod As Date, ByVal bSolobar As Boolean, ByVal strSolobar As String, ByVal strUmBC As String, ByVal bArtbar As Boolean, ByVal strOrigine As String, ByVal bBD_DaCodarfo As Boolean, ByVal lLista As Integer, ByVal bColli As Boolean, ByVal bNEtichetteBarCode As Boolean, ByVal bPrezzival As Boolean, ByVal lListino As Integer, ByVal dtValidita As Date, ByVal lValuta As Integer, ByVal bMoltdiv As Boolean, ByVal strQualeOpt As String, ByVal bMisura1 As Boolean, ByVal lNumMolt As Integer, ByVal bDividiQuantConfez As Boolean, ByVal lIIstMatr As Integer, ByVal lIIstMats As Integer, ByVal bUsaTtstMatr As Boolean, ByVal lNumEtiche As Integer, ByVal nBD_Listino As Integer, ByVal bModTCO As Boolean, ByVal strTaglia As String, ByVal lIIstMatrTmp As Integer, ByVal bStampaNegativi As Boolean, ByRef dttOut As DataTable, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable, ByRef bDocMagazz As Boolean, ByRef bDaDoc As Boolean, ByRef strCode As String, ByRef strCodartList As String, ByRef strCodart As String, ByRef bAvvisare As Boolean, ByVal nEtichetteAggPerTC As Integer, ByVal bUsaNoteDaLista As Boolean) As Boolean
        Dim oArgs As Object = Nothing
        Try
            ' The list layout matches the other overloads for indexes 0 to 39, so indexes 30 to 38
            ' again hold the ByRef outputs.
            Dim oGenerics As System.Collections.ArrayList = New System.Collections.ArrayList(New Object() {bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, bColli, _
                bNEtichetteBarCode, bPrezzival, lListino, dtValidita, lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, _
                lNumEtiche, nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, strCode, strCodartList, strCodart, bAvvisare, _
                nEtichetteAggPerTC, bUsaNoteDaLista})

            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, oGenerics, oArgs) Then
                ' Index 30 is dttOut. The offsets below follow the argument order exactly, and
                ' would need to change together with it.
                dttOut = oGenerics.Item(30)
                dttTmp = oGenerics.Item(31)
                dttTmp2 = oGenerics.Item(32)
                bDocMagazz = oGenerics.Item(33)
                bDaDoc = oGenerics.Item(34)
                strCode = CLN__STD.NTSCStr(oGenerics.Item(35))
                strCodartList = CLN__STD.NTSCStr(oGenerics.Item(36))
                strCodart = CLN__STD.NTSCStr(oGenerics.Item(37))
                bAvvisare = oGenerics.Item(38)
                Return oArgs
            End If
            ' The trailing False is bPrzNetClasseSconto, so PrezzoNetto leaves prices unchanged on
            ' this path.
            Return RiempiTmpTable(bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, bColli, bNEtichetteBarCode, bPrezzival, lListino, dtValidita, lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, lNumEtiche, nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, strCode, strCodartList, strCodart, bAvvisare, nEtichetteAggPerTC, bUsaNoteDaLista, False)
        Catch Err As Exception
            ' Errors are rethrown or raised as a remote event, depending on GestErrorCallThrow.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The full version. For each dttOut row it decides how many labels are needed, finds the
    ''' prices and the barcode, and writes the label rows through oCldEtte. lCounter numbers the
    ''' labels across the whole run. All exits dispose the three tables through SvuotaDtt, returning
    ''' True only on the normal end at Esci.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(ByVal bPrezzi As Boolean, ByVal bDatamod As Boolean, ByVal dtDatamod As Date, ByVal bSolobar As Boolean, ByVal strSolobar As String, ByVal strUmBC As String, _
    ByVal bArtbar As Boolean, ByVal strOrigine As String, ByVal bBD_DaCodarfo As Boolean, ByVal lLista As Integer, ByVal bColli As Boolean, ByVal bNEtichetteBarCode As Boolean, _
    ByVal bPrezzival As Boolean, ByVal lListino As Integer, ByVal dtValidita As Date, ByVal lValuta As Integer, ByVal bMoltdiv As Boolean, ByVal strQualeOpt As String, _
    ByVal bMisura1 As Boolean, ByVal lNumMolt As Integer, ByVal bDividiQuantConfez As Boolean, ByVal lIIstMatr As Integer, ByVal lIIstMats As Integer, ByVal bUsaTtstMatr As Boolean, _
    ByVal lNumEtiche As Integer, ByVal nBD_Listino As Integer, ByVal bModTCO As Boolean, ByVal strTaglia As String, _
    ByVal lIIstMatrTmp As Integer, ByVal bStampaNegativi As Boolean, ByRef dttOut As DataTable, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable, ByRef bDocMagazz As Boolean, _
    ByRef bDaDoc As Boolean, ByRef strCode As String, ByRef strCodartList As String, ByRef strCodart As String, ByRef bAvvisare As Boolean, _
    ByVal nEtichetteAggPerTC As Integer, ByVal bUsaNoteDaLista As Boolean, ByVal bPrzNetClasseSconto As Boolean) As Boolean
        ' Created only when bPrezzi is True and reused for every article. On each lookup,
        ' SvuotaOutput clears only the output, so input fields stay set until they are written
        ' again.
        Dim oCentraline As NTSCondCommerciali = Nothing
        Dim bOkMovMag As Boolean
        Dim bEtichetteTaglia As Boolean
        Dim dQuantita, dPrezzo, dPrezval As Decimal
        Dim dtDatAgg As Date
        Dim lIndex, lSub, lContQ As Integer
        Dim lCounter As Integer = 0
        Dim lCount As Integer = 0
        ' Becomes True once a serial-number row is found for the article. It decides whether the
        ' barcode fallback below runs.
        Dim bIIstMatrTmp As Boolean = True
        Dim lFase As Integer

        Try
            Dim oArgs As Object = Nothing
            Dim oGenerics As System.Collections.ArrayList = _
               New System.Collections.ArrayList(New Object() {
               bPrezzi, bDatamod, dtDatamod, bSolobar, strSolobar, _
               strUmBC, bArtbar, strOrigine, bBD_DaCodarfo, lLista, _
               bColli, bNEtichetteBarCode, bPrezzival, lListino, dtValidita, _
               lValuta, bMoltdiv, strQualeOpt, bMisura1, lNumMolt, _
               bDividiQuantConfez, lIIstMatr, lIIstMats, bUsaTtstMatr, lNumEtiche, _
               nBD_Listino, bModTCO, strTaglia, lIIstMatrTmp, bStampaNegativi, _
               dttOut, dttTmp, dttTmp2, bDocMagazz, bDaDoc, _
               strCode, strCodartList, strCodart, bAvvisare, nEtichetteAggPerTC, _
               bUsaNoteDaLista, bPrzNetClasseSconto})
            ' A custom class gets the first chance. When it handles the call, the outputs come
            ' back through oGenerics and no labels are built here.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, oGenerics, oArgs) Then
                dttOut = oGenerics.Item(30)
                dttTmp = oGenerics.Item(31)
                dttTmp2 = oGenerics.Item(32)
                bDocMagazz = oGenerics.Item(33)
                bDaDoc = oGenerics.Item(34)
                strCode = CLN__STD.NTSCStr(oGenerics.Item(35))
                strCodartList = CLN__STD.NTSCStr(oGenerics.Item(36))
                strCodart = CLN__STD.NTSCStr(oGenerics.Item(37))
                bAvvisare = oGenerics.Item(38)
                Return oArgs
            End If

            lCounter = 0

            ' Fixed inputs for every price lookup in this run: the company, price type "P",
            ' promotions included, and dtValidita as the reference date.
            If bPrezzi Then
                oCentraline = IstanziaNTSCondCommerciali()
                oCentraline.bCalcolaPrezzo = True
                oCentraline.Input.strDitta = Me.strDittaCorrente
                oCentraline.Input.strTipoval = "P"
                oCentraline.Input.bConspromo = True
                oCentraline.Input.dtDatdoc = dtValidita

            End If
            ''---------------------------
            For lIndex = 0 To dttOut.Rows.Count - 1 'LOOP ARTICOLI
                'Intercetto i casi in cui l'attributo bNEtichetteBarCode è a true
                bOkMovMag = True
                '--------------------------------------------------------------
                If bNEtichetteBarCode Then
                    ' On the article route with bBD_DaCodarfo, caf_codart is used for the phase
                    ' and discount lookups. The Codart column is still used for the price lookup.
                    If bBD_DaCodarfo And strOrigine = "A" Then
                        strCodartList = NTSCStr(dttOut.Rows(lIndex).Item("caf_codart"))
                    Else
                        strCodartList = NTSCStr(dttOut.Rows(lIndex).Item("Codart"))
                    End If
                    strCodart = NTSCStr(dttOut.Rows(lIndex).Item("Codart"))

                    If bPrezzi Then
                        lFase = 0
                        ' SelectFasi returns the article's phase settings. The last phase
                        ' (ar_ultfase) is used only when ar_gesfasi is "S", otherwise phase 0 is
                        ' used.
                        If Not oCldEtte.SelectFasi(strCodartList, dttTmp) Then
                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                        End If
                        If dttTmp.Rows.Count <> 0 AndAlso NTSCStr(dttTmp.Rows(0).Item("ar_gesfasi")) = "S" Then
                            lFase = NTSCInt(dttTmp.Rows(0).Item("ar_ultfase"))
                        End If
                        ' The label's price is the article's, in its unit (a price-list row of another unit does not fit).
                        oCentraline.Input.strUmp = If(dttTmp.Rows.Count = 0, "", NTSCStr(dttTmp.Rows(0).Item("ar_unmis")))
                        ' dttTmp is dropped once the phase and unit have been read, because later
                        ' queries fill it again by reference.
                        dttTmp = Nothing
                        oCentraline.SvuotaOutput()
                        With oCentraline
                            .Input.strCodart = strCodart
                            .Input.nListino = lListino
                            .Input.nFase = lFase
                        End With
                        ' The lookup runs through the menu's commercial-conditions service, which
                        ' is held in oCleComm. The price in the company's own currency is read
                        ' straight from OutputPrezzo.
                        CType(Me.oCleComm, CLELBMENU).CercaCondCommerciali(oCentraline)
                        dPrezzo = oCentraline.OutputPrezzo.dPrezzo
                        ' A second lookup with lValuta set gives the price in the foreign
                        ' currency. Without bPrezzival that price stays 0.
                        If bPrezzival Then
                            oCentraline.SvuotaOutput()
                            oCentraline.Input.nCodvalu = lValuta
                            CType(Me.oCleComm, CLELBMENU).CercaCondCommerciali(oCentraline)
                            dPrezval = oCentraline.OutputPrezzo.dPrezzo
                        Else
                            dPrezval = 0
                        End If
                    Else
                        dPrezzo = 0
                        dPrezval = 0
                    End If

                    ' May reduce the price by the article's discounts when bPrzNetClasseSconto is
                    ' set. lListino is passed as the class argument.
                    Me.PrezzoNetto(bPrzNetClasseSconto, strCodartList, lListino, dtValidita, dPrezzo, dPrezval)

                    bIIstMatrTmp = False
                    ' Reads the serial-number rows for this article under the temporary key
                    ' lIIstMatrTmp into dttTmp2. Each row gives a serial (tt_matric) and a
                    ' quantity (tt_quant).
                    If Not oCldEtte.SelectEtichetteStp(Me.strDittaCorrente, NTSCStr(dttOut.Rows(lIndex).Item("Codart")), lIIstMatrTmp, dttTmp2) Then
                        Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                    End If
                    If Not dttTmp2.Rows.Count = 0 Then
                        For lSub = 0 To dttTmp2.Rows.Count - 1

                            bIIstMatrTmp = True
                            lContQ = NTSCInt(dttTmp2.Rows(lSub).Item("tt_quant"))
                            ' On the document route, the label count for each serial is adjusted
                            ' the same way as for normal document rows: first by the
                            ' multiply/divide option, then by the pack quantity.
                            If strOrigine = "M" Then
                                If bMoltdiv Then
                                    ' Misura1 rounded to whole units, and never below 1. For
                                    ' example, 0.4 becomes 1, so it never makes the count zero or
                                    ' divides by zero.
                                    dQuantita = ArrDbl(CLN__STD.NTSCDec(dttOut.Rows(lIndex).Item("Misura1")), 0)
                                    If dQuantita < 1 Then
                                        dQuantita = 1
                                    End If
                                    ' Option "1" multiplies the count and any other option divides
                                    ' it. The factor is Misura1 when bMisura1 is set, otherwise
                                    ' lNumMolt. Example: 3 labels × lNumMolt 4 = 12, and 12 ÷ 4 =
                                    ' 3.
                                    If strQualeOpt = "1" Then
                                        lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) * CLN__STD.NTSCDec(IIf(bMisura1, dQuantita, lNumMolt)), 0))
                                    ElseIf lNumMolt = 0 Then
                                        lContQ = 0
                                    Else
                                        lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) / CLN__STD.NTSCDec(IIf(bMisura1, dQuantita, lNumMolt)), 0))
                                    End If
                                End If
                                ' Divides the count by the pack quantity only when no
                                ' multiply/divide option and no bColli apply. A result of 0 is
                                ' raised to 1, so each serial prints at least once. Example: 12 ÷
                                ' Qtacon2 6 = 2.
                                If bDividiQuantConfez And Not bMoltdiv And Not bColli And NTSCDec(dttOut.Rows(lIndex).Item("Qtacon2")) <> 0 Then
                                    lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) / NTSCDec(dttOut.Rows(lIndex).Item("Qtacon2")), 0))
                                    If lContQ = 0 Then
                                        lContQ = 1
                                    End If
                                End If
                            End If
                            ' Up to 30 characters of the serial become the label code. An empty
                            ' serial becomes a single space, so the code is never empty.
                            strCode = Left(NTSCStr(dttTmp2.Rows(lSub).Item("tt_matric")), 30)
                            If strCode = "" Then
                                strCode = " "
                            End If
                            For lCount = 1 To lContQ 'LOOP ETICHETTE
                                ' Progress is reported on the first label, on every 50th and on
                                ' the last, not on every label. With 120 labels that means 1, 50,
                                ' 100 and 120.
                                If lCount Mod 50 = 0 Or lCount = 1 Or lCount = lContQ Then
                                    ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 128667428842616443, "Preparazione etichetta n° |" & CStr(lCounter + 1) & "| in corso...")))
                                End If
                                ' Writes one label row for this serial. lCounter is its running
                                ' number across the whole run, and lIndex points back to the
                                ' source row in dttOut.
                                If Not oCldEtte.InsertAggancioMovmag(Me.strDittaCorrente, lIIstMatr, lIIstMats, lCounter, _
                                lIndex, strCodart, dPrezzo, dPrezval, strCode, strOrigine, bUsaTtstMatr, dttOut) Then
                                    Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                                End If

                                lCounter = lCounter + 1
                                ' Once 30,000 labels have been written, only the inner loop exits
                                ' here. The check after DeleteTTstmatr then leaves the article
                                ' loop altogether.
                                If MaxStampe(lCounter, bAvvisare) = False Then
                                    Exit For
                                End If
                            Next lCount
                        Next lSub
                        ' Once the article's serial rows have been used, they are removed from the
                        ' temporary serial table for lIIstMatrTmp.
                        If Not oCldEtte.DeleteTTstmatr(Me.strDittaCorrente, lIIstMatrTmp, NTSCStr(dttOut.Rows(lIndex).Item("Codart")), lIndex, dttOut) _
                        Then
                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                        End If
                        If MaxStampe(lCounter, bAvvisare) = False Then
                            GoTo Esci
                        End If
                        ' Serial-number articles skip the normal count, price and barcode logic
                        ' below, which would otherwise print them a second time.
                        GoTo NuovoGiro
                    End If
                    dttTmp2 = Nothing
                    ' No serial rows were found, so the article's barcode is read instead. When
                    ' more than one barcode matches, dttTmp2 is discarded and the normal logic
                    ' below picks the barcode.
                    If Not bIIstMatrTmp Then
                        'Se non ho matricole acquisisco il barcode.
                        If Not oCldEtte.SelectBarcodeStp(Me.strDittaCorrente, NTSCStr(dttOut.Rows(lIndex).Item("Codart")), strSolobar, bSolobar, dttTmp2) Then
                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                        End If
                        If dttTmp2.Rows.Count = 0 Then
                            dttTmp2 = Nothing
                        Else
                            If dttTmp2.Rows.Count > 1 Then
                                dttTmp2 = Nothing
                                If MaxStampe(lCounter, bAvvisare) = False Then
                                    GoTo Esci
                                End If
                            End If
                        End If
                    End If
                End If
                ' Normal path. On the article route with bBD_DaCodarfo there are no size labels.
                ' On other routes a nonzero Codtagl marks the article as sized, which
                ' SelezionaBarcodeTCO receives.
                If bBD_DaCodarfo And strOrigine = "A" Then
                    strCodartList = NTSCStr(dttOut.Rows(lIndex).Item("caf_codart"))
                    strCodart = NTSCStr(dttOut.Rows(lIndex).Item("Codart"))
                    bEtichetteTaglia = False
                Else
                    strCodartList = NTSCStr(dttOut.Rows(lIndex).Item("Codart"))
                    strCodart = NTSCStr(dttOut.Rows(lIndex).Item("Codart"))
                    If NTSCInt(dttOut.Rows(lIndex).Item("Codtagl")) <> 0 Then
                        bEtichetteTaglia = True
                    Else
                        bEtichetteTaglia = False
                    End If
                End If
                ' The default code is a blank space. The barcode lookups below may replace it.
                strCode = " "
                ' On the article and list routes the count comes from lNumEtiche, the requested
                ' number of copies.
                If strOrigine = "A" Then
                    lContQ = lNumEtiche
                ElseIf strOrigine = "L" Then
                    lContQ = lNumEtiche
                    'Se si è attivata l'opzione che prevede il numero di pezzi per etichette definito nella lista, 
                    'inserisco il valore solo se presente altrimenti lascio il valore definito sul parametro 
                    'nel programma di emissione o il default.
                    If bUsaNoteDaLista = True Then
                        If Not oCldEtte.NumeroEtichette(strDittaCorrente, strCodart, lLista, dttTmp) Then
                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                        End If
                        If dttTmp.Rows.Count <> 0 Then
                            If NTSCInt(dttTmp.Rows(0).Item("lsa_note")) >= 1 And NTSCInt(dttTmp.Rows(0).Item("lsa_note")) <= 10000 Then
                                lContQ = NTSCInt(dttTmp.Rows(0).Item("lsa_note"))
                            End If
                        End If
                    End If
                Else
                    Dim dQta As Decimal
                    ' On the document route the count is the row's quantity. When the
                    ' ArrotEccessoQuantColli setting is on, it is first rounded to whole units
                    ' with ArrDblEcc.
                    dQta = NTSCDec(dttOut.Rows(lIndex).Item("QUANT"))
                    If CBool(Me.oCldEtte.GetSettingBus("BSMGETTE", "OPZIONI", ".", "ArrotEccessoQuantColli", "0", " ", "0")) Then dQta = ArrDblEcc(dQta, 0)
                    ' A negative quantity with bStampaNegativi gives its absolute value, so QUANT
                    ' = -3 gives 3 labels. Without that flag the count is -3, and the loop from 1
                    ' to -3 makes no labels.
                    lContQ = NTSCInt(IIf(bStampaNegativi, Math.Abs(NTSCInt(dQta)), NTSCInt(dQta)))
                    If bMoltdiv Then
                        dQuantita = ArrDbl(CLN__STD.NTSCDec(dttOut.Rows(lIndex).Item("Misura1")), 0)
                        If dQuantita < 1 Then
                            dQuantita = 1
                        End If
                        If strQualeOpt = "1" Then
                            lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) * CLN__STD.NTSCDec(IIf(bMisura1, dQuantita, lNumMolt)), 0))
                        ElseIf lNumMolt = 0 Then
                            lContQ = 0
                        Else
                            lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) / CLN__STD.NTSCDec(IIf(bMisura1, dQuantita, lNumMolt)), 0))
                        End If
                    End If
                    ' Differs from the serial path: the division by pack quantity applies here
                    ' only with option "1" and does not look at bColli. The result is never below
                    ' 1.
                    If bDividiQuantConfez And Not bMoltdiv And strQualeOpt = "1" And NTSCDec(dttOut.Rows(lIndex).Item("Qtacon2")) <> 0 Then
                        lContQ = NTSCInt(ArrDblEcc(CDec(lContQ) / CLN__STD.NTSCDec(dttOut.Rows(lIndex).Item("Qtacon2")), 0))
                        If lContQ = 0 Then
                            lContQ = 1
                        End If
                    End If

                End If
                'Preleva il prezzo dalla condizione commerciale se richiesto 
                If bPrezzi Then
                    lFase = 0
                    ' Phases and unit are read here through DeterminaFasi rather than SelectFasi,
                    ' with the same ar_gesfasi/ar_ultfase rule.
                    If Not oCldEtte.DeterminaFasi(strCodartList, dttTmp) Then
                        Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                    End If
                    If Not dttTmp.Rows.Count = 0 Then
                        If NTSCStr(dttTmp.Rows(0).Item("ar_gesfasi")) = "S" Then
                            lFase = NTSCInt(dttTmp.Rows(0).Item("ar_ultfase"))
                        End If
                    End If
                    ' The label's price is the article's, in its unit (a price-list row of another unit does not fit).
                    oCentraline.Input.strUmp = If(dttTmp.Rows.Count = 0, "", NTSCStr(dttTmp.Rows(0).Item("ar_unmis")))
                    ' The 1900-01-01 default stays only if no lookup runs. It is older than any
                    ' realistic dtDatamod, so the date filter would skip the article.
                    dtDatAgg = New Date(1900, 1, 1)
                    oCentraline.SvuotaOutput()
                    With oCentraline
                        .Input.strCodart = strCodart
                        .Input.nListino = lListino
                        ' The currency code is reset to 0 before the main lookup. A currency left
                        ' by the previous article's foreign-currency lookup therefore does not
                        ' carry over.
                        .Input.nCodvalu = 0
                        .Input.nFase = lFase
                    End With
                    CType(Me.oCleComm, CLELBMENU).CercaCondCommerciali(oCentraline)
                    dPrezzo = oCentraline.OutputPrezzo.dPrezzo
                    dtDatAgg = oCentraline.OutputPrezzo.dtDatAgg
                    If bPrezzival Then
                        oCentraline.SvuotaOutput()
                        oCentraline.Input.nCodvalu = lValuta
                        CType(Me.oCleComm, CLELBMENU).CercaCondCommerciali(oCentraline)
                        dPrezval = oCentraline.OutputPrezzo.dPrezzo
                        dtDatAgg = oCentraline.OutputPrezzo.dtDatAgg
                    Else
                        dPrezval = 0

                        ' With no foreign-currency price requested, a nonzero nBD_Listino fills
                        ' dPrezval from that second list, in the company currency.
                        If nBD_Listino <> 0 Then
                            oCentraline.SvuotaOutput()
                            With oCentraline
                                .Input.strCodart = strCodart
                                .Input.nListino = nBD_Listino
                                .Input.nCodvalu = 0
                                .Input.nFase = lFase
                            End With
                            CType(Me.oCleComm, CLELBMENU).CercaCondCommerciali(oCentraline)
                            dPrezval = oCentraline.OutputPrezzo.dPrezzo
                            dtDatAgg = oCentraline.OutputPrezzo.dtDatAgg
                        End If
                    End If
                    ' Date filter. When the price's last change (dtDatAgg) is earlier than
                    ' dtDatamod, the article is skipped because bOkMovMag is False. The date
                    ' checked is the one from the last lookup that ran.
                    If bDatamod Then
                        'Se ho scelto di applicare solo gli articoli a cui è stato modificato il prezzo
                        'controllo che il prezzo sia più recente della data definita.
                        If dtDatAgg < dtDatamod Then
                            bOkMovMag = False
                        End If
                    End If
                Else
                    dPrezzo = 0
                    dPrezval = 0
                End If

                Me.PrezzoNetto(bPrzNetClasseSconto, strCodartList, lListino, dtValidita, dPrezzo, dPrezval)

                ' On the terminal-collector route the count is the per-size quantity copied into
                ' xx_qta, which replaces any count worked out above.
                If strOrigine = "A" And Me.bDaTc Then
                    lContQ = NTSCInt(dttOut.Rows(lIndex).Item("xx_qta"))   'Quantità messe nell'articolo
                End If

                'devo preparare più righe
                If bOkMovMag Then
                    For lContQ2 As Integer = 1 To lContQ
                        If lContQ2 Mod 50 = 0 Or lContQ2 = 1 Or lContQ2 = lContQ Then
                            ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129030099509236239, "Preparazione etichetta n° |" & CStr(lCounter + 1) & "| in corso...")))
                        End If

                        ' Size-grid mode for documents. SelectMovJoin gives one row with columns
                        ' Quant01–Quant24 and tb_dest01–tb_dest24. Each size with a positive
                        ' quantity gets its own barcode and labels.
                        If bModTCO And strOrigine = "M" Then
                            Call oCldEtte.SelectMovJoin(Me.strDittaCorrente, bDocMagazz, dttOut, lIndex, _
                            dttTmp)
                            If Not dttTmp.Rows.Count = 0 Then
                                For lCont As Integer = 1 To 24
                                    ' The column suffix is always two digits: Right("0" & "7", 2)
                                    ' = "07" and Right("0" & "12", 2) = "12".
                                    If NTSCInt(dttTmp.Rows(0).Item("Quant" & Right("0" & CStr(lCont), 2))) > 0 Then
                                        strCode = " "
                                        If Not oCldEtte.BarcodeTaglia(Me.strDittaCorrente, strCodart, strSolobar, NTSCStr(dttOut.Rows(lIndex).Item("UMQuant")), NTSCStr(dttTmp.Rows(0).Item("tb_dest" & Right("0" & CStr(lCont), 2))), bSolobar, dttTmp2) Then
                                            Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                                        End If
                                        If Not dttTmp2.Rows.Count = 0 Then
                                            strCode = NTSCStr(dttTmp2.Rows(0).Item("bc_code"))
                                        End If
                                        ' With bSolobar, a size without a barcode stops the whole
                                        ' size loop, so later sizes on this row get no labels
                                        ' either.
                                        If bSolobar And Trim(strCode) = "" Then
                                            Exit For
                                        End If
                                        If strCode = "" Then
                                            strCode = " "
                                        End If
                                        ' Each size gets its quantity plus nEtichetteAggPerTC
                                        ' extra labels. For example, Quant03 = 2 with 1 extra
                                        ' gives 3 labels. lCont tells ScriviEtichette which size
                                        ' column to use.
                                        For lIndexQTaglia As Integer = 1 To NTSCInt(dttTmp.Rows(0).Item("Quant" & Right("0" & CStr(lCont), 2))) + nEtichetteAggPerTC
                                            If Not oCldEtte.ScriviEtichette(Me.strDittaCorrente, dttOut, dttTmp, bUsaTtstMatr, strCodart, lCounter, strCode, dPrezzo, dPrezval, lIIstMatr, lIIstMats, lIndex, lCont) Then
                                                Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                                            End If
                                            lCounter = lCounter + 1
                                        Next 'Ciclo Quantità taglia
                                    End If
                                Next 'Ciclo taglie
                                Call MaxStampe(lCounter, bAvvisare)
                                ' All labels for the row are written in that single pass. The jump
                                ' leaves the count loop after its first turn, so lContQ does not
                                ' multiply the size labels.
                                GoTo NuovoGiro
                            End If
                        End If

                        strCode = " "
                        If Not (bBD_DaCodarfo And strOrigine = "A") Then
                            ' Normal barcode lookup. It takes into account the size, unit, bColli,
                            ' bModTCO and the terminal-collector flag, and the first row returned
                            ' gives the code.
                            If Not oCldEtte.SelezionaBarcodeTCO(Me.strDittaCorrente, dttOut, lIndex, strCodart, bSolobar, strOrigine, bEtichetteTaglia, _
                            strSolobar, bColli, bModTCO, strTaglia, strUmBC, dttTmp, Me.bDaTc) _
                            Then
                                Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                            End If
                            If Not dttTmp.Rows.Count = 0 Then
                                strCode = NTSCStr(dttTmp.Rows(0).Item("bc_code"))
                                ' When the rows came from the terminal collector, the size copied
                                ' into xx_tagl replaces strTaglia for the insert below.
                                If dttOut.Rows.Count > 0 AndAlso dttOut.Columns.Contains("xx_tagl") Then 'Se arrivo dalla 7839 ho già la taglia
                                    strTaglia = NTSCStr(dttOut.Rows(lIndex).Item("xx_tagl"))
                                End If
                            End If
                        Else
                            ' On the article route with bBD_DaCodarfo, the code comes from the
                            ' row's own BARCODE column, cut to 30 characters.
                            strCode = NTSCStr(dttOut.Rows(lIndex).Item("BARCODE"))
                            strCode = Left(strCode, 30)
                        End If
                        ' With bSolobar and no code, this branch can only leave the article when
                        ' the 30,000 limit has been reached. Otherwise the label goes on to the
                        ' bArtbar check and the insert below.
                        If bSolobar And Trim(strCode) = "" Then
                            If MaxStampe(lCounter, bAvvisare) = False Then
                                GoTo NuovoGiro
                            End If
                        End If
                        ' An empty code is stored as a single space. That still counts as blank
                        ' for the bArtbar test, which trims it.
                        If strCode = "" Then
                            strCode = " "
                        End If

                        'assegno i valori al recordset
                        If bArtbar And strCode.Trim = "" Then
                            '    Si stampano solo articoli con barcode ma questo
                            '    pezzo non ha barcode, allora non lo stampo 
                        Else
                            ' Writes one label row. lCounter goes up only on success, so skipped
                            ' pieces do not use up numbers.
                            If Not oCldEtte.InsertTlbTT(Me.strDittaCorrente, bUsaTtstMatr, strOrigine, lIIstMatr, lIIstMats, strCodart, strCode, dPrezzo, _
                             dPrezval, dttOut, lIndex, bModTCO, strTaglia, lCounter) Then
                                Return SvuotaDtt(dttOut, dttTmp, dttTmp2)
                            Else
                                lCounter = lCounter + 1
                                If MaxStampe(lCounter, bAvvisare) = False Then
                                    GoTo NuovoGiro
                                End If
                            End If
                        End If

                    Next lContQ2
                End If
' Reached after every article, and by the jumps out of the serial and size paths. Hitting the
' limit here ends the whole run through Esci.
NuovoGiro:
                If MaxStampe(lCounter, bAvvisare) = False Then
                    GoTo Esci
                End If
            Next lIndex
Esci:
            ' Reports the total number of labels prepared. lCounter at this point equals the
            ' number of label rows written.
            ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 128667428957149159, "Stampa di |" & CStr(lCounter) & "| etichette in corso...")))

            ' The normal end: the working tables are disposed and True is returned. Every early
            ' failure returns False through SvuotaDtt.
            Return SvuotaDtt(dttOut, dttTmp, dttTmp2, True)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Applies up to six successive percentage discounts found by CercaSconti for the article,
    ''' class and date. Example: a price of 100 with discounts of 10% and 5% becomes 100 × 0.90 ×
    ''' 0.95 = 85.5.
    ''' </summary>
    Public Overridable Sub PrezzoNetto(ByVal bPrzNetClasseSconto As Boolean, ByVal strCodart As String, ByVal nClasAn As Integer, ByVal dtValidita As Date, ByRef dPrezzo As Decimal, ByRef dPrezval As Decimal)
        Try
            If bPrzNetClasseSconto Then
                ' Skips the discount lookup when both prices are zero, because the result could
                ' not change.
                If dPrezzo <> 0 OrElse dPrezval <> 0 Then
                    Dim dSc1 As Decimal = 0
                    Dim dSc2 As Decimal = 0
                    Dim dSc3 As Decimal = 0
                    Dim dSc4 As Decimal = 0
                    Dim dSc5 As Decimal = 0
                    Dim dSc6 As Decimal = 0
                    Dim nCodSconty As Integer = 0
                    Dim nTpSconty As Integer = 1
                    Call CType(oCleComm, CLELBMENU).CercaSconti(Me.strDittaCorrente, strCodart, 0, 0, nClasAn, "P", True, 0, dtValidita, 1D, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, nCodSconty, "N", nTpSconty, 0D, 9999999999D, "", " ")
                    ' Each discount multiplies by (100 − s)/100, so a discount of 0 leaves the
                    ' factor at 1. Discounts that come back as 0 have no effect.
                    dPrezzo = dPrezzo * (((100 - dSc1) / 100) * ((100 - dSc2) / 100) * ((100 - dSc3) / 100) * ((100 - dSc4) / 100) * ((100 - dSc5) / 100) * ((100 - dSc6) / 100))
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Returns False once 30,000 or more labels have been counted. The warning is shown only the
    ''' first time, because bAvvisare is cleared by reference and later calls in the same run stay
    ''' silent.
    ''' </summary>
    Public Overridable Function MaxStampe(ByVal lCounter As Integer, ByRef bAvvisare As Boolean) As Boolean
        Try
            If lCounter >= 30000 Then
                If bAvvisare Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667995564836316, "E' possibile stampare al massimo 30.000 etichette alla volta.")))
                    bAvvisare = False
                End If
                Return False
            End If

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Disposes whichever of the three tables are not Nothing and returns bReturn. Callers use it
    ''' as a one-line "clean up and return False", or "return True" at the normal end.
    ''' </summary>
    Public Overridable Function SvuotaDtt(ByRef dtt1 As DataTable, ByRef dtt2 As DataTable, ByRef dtt3 As DataTable, _
    Optional ByVal bReturn As Boolean = False) As Boolean
        Try
            If Not dtt1 Is Nothing Then
                dtt1.Dispose()
            End If
            If Not dtt2 Is Nothing Then
                dtt2.Dispose()
            End If
            If Not dtt3 Is Nothing Then
                dtt3.Dispose()
            End If
            Return bReturn
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return bReturn
            End If
        End Try
    End Function
    '--------------------------------------------------------------------------------
    ' funzioni lette da etbabarend::DaBarcode
    '--------------------------------------------------------------------------------
    Public Overridable Function SelectBarcode(ByVal bSoloBar As Boolean, ByVal strSolobar As String, ByVal strCodart As String, ByRef dttTmp As DataTable) As Boolean
        Try
            ' Reads barcodes for strCodart into dttTmp. bSoloBar and strSolobar are passed through
            ' to the data layer unchanged.
            Return oCldEtte.SelectBarcode(Me.strDittaCorrente, bSoloBar, strSolobar, strCodart, dttTmp)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '--------------------------------------------------------------------------------
    Public Overridable Function SelectTTstmatr(ByVal lIIstMatrTmp As Integer, ByVal strCodart As String, ByRef dttTmp2 As DataTable) As Boolean
        Try
            ' Reads the temporary serial-number rows for an article under the key lIIstMatrTmp.
            ' The serial-number path in RiempiTmpTable later reads and deletes these rows.
            Return oCldEtte.SelectTTstmatr(Me.strDittaCorrente, lIIstMatrTmp, strCodart, dttTmp2)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '--------------------------------------------------------------------------------
    Public Overridable Function InsertBarcodeTTstmatr(ByVal lIIstMatrTmp As Integer, ByVal strCodart As String, ByVal strBcCode As String, ByVal dQta As Decimal, ByVal strUM As String) As Boolean
        Try
            ' Adds one serial/barcode row with its quantity and unit under the temporary key
            ' lIIstMatrTmp.
            Return oCldEtte.InsertBarcodeTTstmatr(Me.strDittaCorrente, lIIstMatrTmp, strCodart, strBcCode, dQta, strUM)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    Public Overridable Function DatiTermica(ByVal bUsattstmatr As Boolean, ByVal strOrigine As String, ByVal lIIstMatr As Integer, ByVal lIIstMats As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            ' Reads the finished label rows for the given serial-number keys, ready for thermal
            ' printing. The result comes back in dttOut.
            Return Me.oCldEtte.DatiTermica(strDittaCorrente, bUsattstmatr, strOrigine, lIIstMatr, lIIstMats, dttOut)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function DatiTermicaPeldatra(strOrigine As String, bUsaTtstMatr As Boolean, lIIstMatr As Integer, lIIstMats As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            ' Passes the call through to the data layer and returns its result unchanged.
            If Not (oCldEtte.DatiTermicaPeldatra(strDittaCorrente, strOrigine, bUsaTtstMatr, lIIstMatr, lIIstMats, dttOut)) Then
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '--------------------------------------------------------------------------------
    Public Overridable Function LeggiArtico(ByVal strCodart As String, ByRef dttArtico As DataTable) As Boolean
        Try
            ' Fills dttArtico with the article's row. The function returns True whenever no
            ' exception occurs, whatever ValCodiceDb returns.
            oCldEtte.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "")
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '--------------------------------------------------------------------------------
    ' funzioni lette da etbaetbcont
    '--------------------------------------------------------------------------------
    Public Overridable Function ApriEtba(ByVal lEtbaIITTBarcode As Integer, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Try
            ' Loads the serial-number editing data. Defaults are applied from the database and
            ' then from the class before the dataset is shared, so new rows start from those
            ' values.
            If Not oCldEtte.ApriEtba(strDittaCorrente, lEtbaIITTBarcode, strCodart, ds) Then Return False

            ocldBase.SetTableDefaultValueFromDB("TTSTMATR", ds)
            SetDefaultValue(ds)

            ' Stored so that EtbaTestPreSalva, EtbaSalva and the column handlers all work on this
            ' same dataset.
            dsEtbaShared = ds

            ' The column-change events of TTSTMATR are routed to the Before/After handlers. These
            ' handlers validate values and track whether the data has changed.
            AddHandler dsEtbaShared.Tables("TTSTMATR").ColumnChanging, AddressOf EtbaBeforeColUpdate
            AddHandler dsEtbaShared.Tables("TTSTMATR").ColumnChanged, AddressOf EtbaAfterColUpdate

            ' Loading and setting defaults fire column events. Resetting the flag here means only
            ' edits made after opening count as changes.
            Me.bHasChanges = False
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks only added and modified rows, so deleted and unchanged rows are never validated. A
    ''' negative tt_quant stops the save, while zero is accepted.
    ''' </summary>
    Public Overridable Function EtbaTestPreSalva() As Boolean
        ' -----------------------------------------
        Dim tblX As DataTable = Me.dsEtbaShared.Tables("TTSTMATR")
        Dim qtaD As DataRow
        '------------------------------------------
        Dim drRowTest() As DataRow = tblX.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        '------------------------------------------
        Dim i As Integer = 0
        Try
            For i = 0 To drRowTest.Length - 1
                qtaD = drRowTest(i)
                If NTSCInt(qtaD.Item("tt_quant")) < 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674272849285840, "La quantità deve essere maggiore o uguale a 0")))
                    Return False
                End If
            Next
            Return True
        Catch ExcPT As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ExcPT, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ExcPT, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' bDelete skips validation. With strActLog equal to "-1" nothing is written and False is
    ''' returned. The changes flag is cleared only after a successful write.
    ''' </summary>
    Public Overridable Function EtbaSalva(ByVal bDelete As Boolean, ByVal lIIstMatrTmp As Integer) As Boolean
        Dim bRet As Boolean = False
        Try
            If Not bDelete Then
                If Not EtbaTestPreSalva() Then Return False
            End If
            ''--------------------------------------
            If strActLog <> "-1" Then
                bRet = oCldEtte.ScriviTabellaTTstMatr(Me.strDittaCorrente, Me.dsEtbaShared, lIIstMatrTmp)
            End If
            If bRet Then
                Me.bHasChanges = False
            End If
            Return bRet
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
        End Try
    End Function

    '--------------------------------------------------------------------------------

    Public Overridable Sub EtbaAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim oRow As DataRow

        Try
            ' strPrevCelValue lists, in upper case with ";" after each, the columns whose proposed
            ' value equalled the old one. Finding this column there means the Before handler saw
            ' no real change, so the entry is removed and nothing is flagged.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                'Il valore nella cella è lo stesso e quindi non deve essere considerato variato.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True

            ' Tells the interface which table and column changed, with the two names joined by
            ' "§".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            oRow = e.Row
            oRow.EndEdit()
            e.Row.EndEdit()
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates a proposed cell value. An unchanged value is only recorded for the After handler.
    ''' A real change is checked by CheckCellaShort, then passed to any public method named
    ''' "EtbaBeforeColUpdate_" plus the lower-case column name.
    ''' </summary>
    Public Overridable Sub EtbaBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim oMethodInfo As MethodInfo
        Dim strRutineCollCorrente As String

        Try
            '---- se il valore in cella è lo stesso allora non devo segnalare un cambiamento
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                'Il valore è uguale può trattarsi del valore di default o di un
                'cambiamento e poi di un ritorno al valore precedente cmq viene aggiunto in coda
                'alla stringa con le variazioni fatte.Siccome molte cellchanged ripuliscono l'array
                'principale che contine le variazioni e può succedere che i valori non vengono
                'ripuliti devo tener conto anche di questi casi
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            '------------------------------------------------------
            If Not CheckCellaShort(e, strErrore) Then
                ' Throwing here goes through the catch below, which either rethrows or reports the
                ' message. Either way the failed check is surfaced to the caller.
                Throw New NTSException(strErrore)
            End If
            '------------------------------------------------------
            strRutineCollCorrente = "EtbaBeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod with only a name finds public methods only. A derived class can add
            ' column-specific checks by declaring, for example, a public
            ' EtbaBeforeColUpdate_tt_quant(sender, e).
            oMethodInfo = Me.GetType.GetMethod(strRutineCollCorrente)
            '------------------------------------------------------
            If Not oMethodInfo Is Nothing Then
                ' The column-specific method gets the same sender and event arguments. An
                ' exception it throws arrives wrapped by reflection and is handled by the catch
                ' below.
                oMethodInfo.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

End Class
