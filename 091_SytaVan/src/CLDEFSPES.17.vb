Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region "Funzioni pubbliche generali"

    ''' <summary>
    ''' Recupera le testate delle elaborazioni che interessano i quadri selezionati
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="bSelPeriodo">Flag che indica se effettuare selezione x periodo</param>
    ''' <param name="nAnno">Anno su cui filtrare</param>
    ''' <param name="nMese">Mese su cui filtrare</param>
    ''' <param name="bQuadroFA">Flag selezione Quadro FA</param>
    ''' <param name="bQuadroSA">Flag selezione Quadro SA</param>
    ''' <param name="bQuadroBL">Flag selezione Quadro BL</param>
    ''' <param name="bQuadroFE">Flag selezione Quadro FE</param>
    ''' <param name="bQuadroFR">Flag selezione Quadro FR</param>
    ''' <param name="bQuadroNE">Flag selezione Quadro NE</param>
    ''' <param name="bQuadroNR">Flag selezione Quadro NR</param>
    ''' <param name="bQuadroDF">Flag selezione Quadro DF</param>
    ''' <param name="bQuadroFN">Flag selezione Quadro FN</param>
    ''' <param name="bQuadroSE">Flag selezione Quadro SE</param>
    ''' <param name="bQuadroTU">Flag selezione Quadro TU</param>
    ''' <param name="ds">Rowset di dati</param>
    ''' <remarks></remarks>
    Public Overridable Function SelezionaDati(ByVal strDitta As String, _
                                              ByVal bSelPeriodo As Boolean, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                              ByVal bQuadroFA As Boolean, ByVal bQuadroSA As Boolean, ByVal bQuadroBL As Boolean, _
                                              ByVal bQuadroFE As Boolean, ByVal bQuadroFR As Boolean, ByVal bQuadroNE As Boolean, _
                                              ByVal bQuadroNR As Boolean, ByVal bQuadroDF As Boolean, ByVal bQuadroFN As Boolean, _
                                              ByVal bQuadroSE As Boolean, ByVal bQuadroTU As Boolean, _
                                              ByRef ds As DataSet) As Boolean
        ' Declared outside Try so the catch can hand the statement text, possibly still empty, to
        ' GestError.
        Dim strSQL As String = ""
        Dim strTmp As String = ""

        Try
            Dim RetItem As Object
            RetItem = Nothing

            Dim oParam As New ArrayList(New Object() {strDitta, bSelPeriodo, nAnno, nMese, bQuadroFA, bQuadroSA, bQuadroBL, _
                bQuadroFE, bQuadroFR, bQuadroNE, bQuadroNR, bQuadroDF, bQuadroFN, bQuadroSE, bQuadroTU, ds})
            ' Lets a custom class replace this method. The parameters travel in oParam, so a
            ' changed DataSet comes back at index 15. That index must match the position of ds in
            ' the array above.
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, oParam, RetItem) Then
                ds = CType(oParam(15), DataSet)
                Return CBool(RetItem)
            End If

            ' A year or month of 0 adds no filter even when bSelPeriodo is set. The WHERE ends
            ' with an open "AND (" that the section list below must close.
            strSQL = "SELECT * FROM sptestate" & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            IIf(bSelPeriodo And Not nAnno = 0, " AND spt_anno = " & nAnno, "").ToString & _
                            IIf(bSelPeriodo And Not nMese = 0, " AND spt_mese = " & nMese, "").ToString & " AND ("

            ' Every selected section adds its test followed by " OR ", so the list always ends
            ' with one spare separator. Example: FA and BL selected give "spt_quadroFA = 'S' OR
            ' spt_quadroBL = 'S' OR ".
            strTmp = IIf(bQuadroFA, "spt_quadroFA = 'S' OR ", "").ToString & _
                     IIf(bQuadroSA, "spt_quadroSA = 'S' OR ", "").ToString & _
                     IIf(bQuadroBL, "spt_quadroBL = 'S' OR ", "").ToString & _
                     IIf(bQuadroFE, "spt_quadroFE = 'S' OR ", "").ToString & _
                     IIf(bQuadroFR, "spt_quadroFR = 'S' OR ", "").ToString & _
                     IIf(bQuadroNE, "spt_quadroNE = 'S' OR ", "").ToString & _
                     IIf(bQuadroNR, "spt_quadroNR = 'S' OR ", "").ToString & _
                     IIf(bQuadroDF, "spt_quadroDF = 'S' OR ", "").ToString & _
                     IIf(bQuadroFN, "spt_quadroFN = 'S' OR ", "").ToString & _
                     IIf(bQuadroSE, "spt_quadroSE = 'S' OR ", "").ToString & _
                     IIf(bQuadroTU, "spt_quadroTU = 'S' OR ", "").ToString

            ' Cuts the trailing four-character " OR ". At least one section flag must be true:
            ' with none, strTmp is empty, Mid gets a length of -4 and throws, and the catch
            ' rethrows that as NTSException.
            strTmp = Mid(strTmp, 1, strTmp.Length - 4)

            strSQL &= strTmp & ")"

            ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "SPTESTATE", Nothing, Nothing)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     function che mi restituisce su parametro ByRef un Datatable contenente il piano dei conti 
    '''     con PF (in questo caso) che vengono selezionate in base al "flag" del parametro ByVal bPersonaFisca=True,
    '''     i campi cognome, nome, data nascita e comune di nascita sono nulli e presenti nella query dove
    '''     il quadro è uguale a FN,SE e BL, 
    '''     mi raggruppa il tutto per quadro (FN,SE,BL),conto
    '''     vado al conto risultante da questa query fa le seguenti verifiche:
    '''     - se i campi elencati prima sono vuoti e il parametro ByVal vale "TRUE", 
    '''       restituisco il datatable valorizzato al conto (PF) con campi vuoti che sono richiesti nel 
    '''       caso in cui vengano raggruppati i valori X quadro,conto
    '''     - se i campi elencati prima sono vuoti invece sul clienti ho un eredità,
    '''       oppure il parametro ByVal vale "FALSE", 
    '''       e restituisce il datatable valorizzato al conto (PG) con campi vuoti che sono richiesti nel 
    '''       caso in cui vengano raggruppati i valori X quadro,conto
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="bPersonaFisica">Tipo anagrafica X qui ci sono PF o PG</param>
    ''' <param name="dttTmp">funciton che restituisce un Datatable contenente il piano dei conti</param>    
    ''' <returns>TRUE/FALSE</returns>
    ''' <remarks></remarks>
    Public Overridable Function PersonaFisicaGiuridicaSenzaDati(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                                ByVal bPersonaFisica As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            ' Only rows of sections BL, FN and SE whose account exists in anagra for the same
            ' company are checked. an_persfg selects natural persons ('F') or legal persons ('G').
            sSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe INNER JOIN anagra" & _
                    " ON sprighe.codditt = anagra.codditt AND sprighe.sp_conto = anagra.an_conto" & _
                    " WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND an_persfg = " & CStrSQL(IIf(bPersonaFisica, "F", "G").ToString) & _
                    " AND sp_quadro IN ('BL', 'FN', 'SE')"

            If bPersonaFisica Then
                ' The whole condition sits in one parenthesised group so that it is ANDed with the
                ' filters above. Trimmed surname plus name is empty only when both are blank, so
                ' one filled part passes that test. A NULL in either column is still flagged by
                ' the IS NULL check.
                sSQL &= " AND (((LTRIM(RTRIM(sp_cognome)) + LTRIM(RTRIM(sp_nome)) = '')" & _
                            " OR (sp_cognome IS NULL OR sp_nome IS NULL))" & _
                            " OR (sp_datanasc IS NULL OR LTRIM(RTRIM(sp_datanasc)) = '')" & _
                            " OR (sp_comuest IS NULL OR LTRIM(RTRIM(sp_comuest)) = ''))"
            Else
                ' For legal persons a row is flagged when company name and foreign address are
                ' both blank, when either is NULL, or when the foreign city is NULL or blank.
                sSQL &= " AND (((LTRIM(RTRIM(sp_ragsoc)) + LTRIM(RTRIM(sp_indirest)) = '')" & _
                            " OR (sp_ragsoc IS NULL OR sp_indirest IS NULL))" & _
                            " OR (sp_cittest IS NULL OR LTRIM(RTRIM(sp_cittest)) = ''))"
            End If

            ' Grouping returns one row per section, identifier and account, however many staged
            ' rows share them.
            sSQL &= " GROUP BY sp_quadro, sp_idenCF, sp_conto"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            ' True means nothing to report. In that case the table is cleared and disposed, so the
            ' caller should read dttTmp only when False is returned.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     function che mi ritorna un Datatable "valorizzato" e selezionato conto,quadro, identificativo valorizzato sul temporaneo.
    '''     Seleziona i conti (PF) con le seguenti caratteristiche inserite nella query:
    '''     - Sul quadro TU nei campi cognome, nome, data nascita, comune e città estera sono vuoti o nulli
    '''     oppure il campo statest = 0     
    '''     ed ancora li raggruppa per quadro,conto,idenCF
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">ID elaborazione che contiene il temporaneo da analizzare</param>    
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>Datatable "valorizzato"</returns>
    ''' <remarks></remarks>
    Public Overridable Function PersonaFisicaSenzaDati(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                       ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            ' There is no an_persfg filter here, so every TU row is checked whatever its anagra
            ' type. The foreign city and a state code of 0 are tested as well.
            sSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe INNER JOIN anagra" & _
                    " ON sprighe.codditt = anagra.codditt AND sprighe.sp_conto = anagra.an_conto" & _
                    " WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND sp_quadro IN ('TU')" & _
                    " AND (((LTRIM(RTRIM(sp_cognome)) + LTRIM(RTRIM(sp_nome)) = '')" & _
                            " OR (sp_cognome IS NULL OR sp_nome IS NULL))" & _
                        " OR (sp_datanasc IS NULL OR LTRIM(RTRIM(sp_datanasc)) = '')" & _
                        " OR (sp_comuest IS NULL OR LTRIM(RTRIM(sp_comuest)) = '')" & _
                        " OR (sp_cittest IS NULL OR LTRIM(RTRIM(sp_cittest)) = '')" & _
                        " OR (sp_statest = 0))" & _
                    " GROUP BY sp_quadro, sp_idenCF, sp_conto"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            ' Same convention: True when nothing is found, and dttTmp is disposed in that case.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     function che mi ritorna un Datatable "valorizzato" e selezionato conto,quadro, identificativo valorizzato sul temporaneo.
    '''     Seleziona i conti (PF o PG) sui quadri BL, FN e SE
    '''     con il codice stato (di nascita per PF, estero per PG) uguale a 0
    '''     ed ancora li raggruppa per quadro,conto,idenCF    
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="bPersonaFisica">Tipo anagrafica X qui ci sono PF o PG</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>Datatable "valorizzato"</returns>
    ''' <remarks></remarks>
    Public Overridable Function PersonaFisicaGiuridicaSenzaCodiceStato(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                                       ByVal bPersonaFisica As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            sSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe INNER JOIN anagra" & _
                    " ON sprighe.codditt = anagra.codditt AND sprighe.sp_conto = anagra.an_conto" & _
                    " WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND an_persfg = " & CStrSQL(IIf(bPersonaFisica, "F", "G").ToString) & _
                    " AND sp_quadro IN ('BL', 'FN', 'SE')" & _
                    " AND " & IIf(bPersonaFisica, "sp_statestnasc", "sp_statest").ToString & " = 0" & _
                    " GROUP BY sp_quadro, sp_idenCF, sp_conto"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     function che mi ritorna un Datatable "valorizzato" con quadro, identificativo e conto
    '''     delle righe del quadro BL con tipo operazione "A" e codice stato (di nascita per PF, estero per PG) uguale a 0,
    '''     raggruppate per quadro,idenCF,conto
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="bPersonaFisica">Tipo anagrafica X qui ci sono PF o PG</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>TRUE se non ci sono righe</returns>
    ''' <remarks></remarks>
    Public Overridable Function PersonaFisicaGiuridicaConCodiceStatoNonValido(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                                              ByVal bPersonaFisica As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim strCampo As String
        Dim sSQL As String = ""
        strCampo = IIf(bPersonaFisica, "sp_statestnasc", "sp_statest").ToString

        Try
            ' Limited to BL rows with sp_tipopbl 'A'. Otherwise it applies the same test as
            ' PersonaFisicaGiuridicaSenzaCodiceStato.
            sSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe INNER JOIN anagra" & _
                    " ON sprighe.codditt = anagra.codditt AND sprighe.sp_conto = anagra.an_conto" & _
                    " WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND an_persfg = " & CStrSQL(IIf(bPersonaFisica, "F", "G").ToString) & _
                    " AND sp_quadro = 'BL'" & _
                    " AND sp_tipopbl = 'A'" & _
                    " AND " & strCampo & " = 0" & _
                    " GROUP BY sp_quadro, sp_idenCF, sp_conto"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     Function che mi ritorna un Datatable "valorizzato" con la prima riga dei quadri FE, NE, FN e TU
    '''     che ha la data documento e/o la data registrazione vuota, in base ai flag passati
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">Codice ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="bDatdoc">Flag controllo data documento</param>
    ''' <param name="bDatreg">Flag controllo data registrazione</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>TRUE se ci sono righe</returns>
    ''' <remarks></remarks>
    Public Overridable Function RigheConDateNulle(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                  ByVal bDatdoc As Boolean, ByVal bDatreg As Boolean, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            ' TOP 1 with ORDER BY sp_progr returns only the first offending row in staging order.
            ' With both flags true, both dates must be empty on the same row. With both false, any
            ' row of FE, NE, FN or TU matches.
            sSQL = "SELECT TOP 1 sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND sp_quadro IN ('FE', 'NE', 'FN', 'TU')" & _
                    IIf(bDatdoc, " AND (sp_datdoc IS NULL OR sp_datdoc = '')", "").ToString & _
                    IIf(bDatreg, " AND (sp_datreg IS NULL OR sp_datreg = '')", "").ToString & _
                " ORDER BY codditt, sp_progr"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            ' This is the opposite convention to the checks above: True means an offending row was
            ' found. dttTmp is not disposed in either case.
            If dttTmp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     Function x la somma delle "attive e passive" e il raggruppamente per quadro,quadro,idencf 
    '''     se la "somma" dei valori passivi e attivi è uguale ed "PASSIVO=TOTATTIVE 
    '''     oppure se attivo=totpassive" e hanno la variabile contenenti il conteggio delle rgihe elaborte >0 
    '''     e passive=0 quindi se cancella le righe qualificate con PUNTO A PUNTO 2 se nei campi del quadro
    '''     SPTESTATE la variabile BSEFSPES definita nella configurazine che dice 
    '''     con S=ARROTONDO PER DIFETTO 
    '''     con N=ARROTONDO O/5
    '''     che definirà il risultati delle "SOMME" (attive,passive)
    '''     che al calcolo di ritorno della somma attive e passive sul temporate per ogni quadro,conto,idencf
    '''     esse siano come indicato prima tenendo conto anche delle due variabili di ritorno nel temporaneo che hanno
    '''     nome OPATTIVE=NUMERO CONTEGGIO SE è >0 IN BASE RAGGRUPPAMENTO  PRIMA INDICATO e OPPASSIVE=NUMERO CONTEGGIO 
    '''     SE è >0 IN BASE RAGGRUPPAMENTO  PRIMA INDICATO
    '''     se le condizioni di funzionamento della function chiamante hanno corrispondenza si versto /ELIMINA LE
    '''     RIGHE
    '''     se le condizioni richieste non corrispondono passa al record successivo dove potrebbe avere 
    '''     le parimenti richieste.     
    '''     
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">Codice ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>Datatable "valorizzato"</returns>
    ''' <remarks></remarks>
    Public Overridable Function RigheConImportiAZeroAggregate_1(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        ' Company setting with default "0", which gives False. When True, operations are counted
        ' by movement and document type. When False, they are counted per group whose unrounded
        ' total is non-zero.
        Dim bConsRigheAZero As Boolean = CBool(GetSettingBusDitt(strDitta, "BSEFSPES", "RECENT", ".", "ConsRigheAZero", "0", " ", "0"))
        Dim dttConteggio As New DataTable
        Dim dblConteggio As Integer = 0
        Dim strArr As String = "S"
        Dim strFLOOR As String = ""
        Dim strArround As String = ""

        Dim sSQL As String = ""

        Try

            ' Only headers in format 'A' are considered. Without one the method returns False and
            ' no check runs.
            sSQL = "SELECT spt_arr, spt_formato FROM sptestate" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND spt_idelab = " & lIdelab & _
                    " AND spt_formato = 'A'"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                ' The rounding flag comes from the first matching header only.
                strArr = NTSCStr(dttTmp.Rows(0).Item("spt_arr"))
            End If

            dttTmp.Clear()
            dttTmp.Dispose()

            ' Each amount is rounded before it is summed. "S" floors it and "N" rounds it to whole
            ' units. Any other value leaves both strings empty, so the amounts are summed as they
            ' are. Example: an amount of 0.6 counts as 0 with FLOOR and as 1 with ROUND, so the
            ' same group can total zero under one setting only.
            Select Case strArr
                Case "S"
                    strFLOOR = "FLOOR("
                    strArround = ")"
                Case "N"
                    strFLOOR = "ROUND("
                    strArround = ", 0)"
            End Select

            ' 1°: seleziono i dati raggruppati per quadro, conto, identificativo fiscale
            ' devo tenere conto sia di OperazioniAttive sia di Operazioniverso contribuenti
            sSQL = "SELECT sp_quadro, sp_idenCF, 0 AS Opattive, 0 AS Oppassive," & _
                        " SUM(" & strFLOOR & "sp_imponibatt" & strArround & _
                            " + " & strFLOOR & "sp_impostaatt" & strArround & _
                            " + " & strFLOOR & "sp_ivanonespatt" & strArround & _
                            " + " & strFLOOR & "sp_impserv" & strArround & _
                            " + " & strFLOOR & "sp_imponibvaratt" & strArround & _
                            " + " & strFLOOR & "sp_impvaratt" & strArround & ") AS TotAttive," & _
                        " SUM (" & strFLOOR & "sp_imponibpass" & strArround & _
                            " + " & strFLOOR & "sp_impostapass" & strArround & _
                            " + " & strFLOOR & "sp_ivanonesppass" & strArround & _
                            " + " & strFLOOR & "sp_imponibvarpass" & strArround & _
                            " + " & strFLOOR & "sp_impvarpass" & strArround & ") AS TotPassive" & _
                    " FROM sprighe" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " GROUP BY sp_quadro, sp_idenCF"
            ' Opattive and Oppassive come back as constant 0 columns so that the loop below can
            ' fill them in place. This grouping is by section and identifier only, not by account.
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            ' dblConteggio is an Integer row index.
            For dblConteggio = 0 To dttTmp.Rows.Count - 1

                sSQL = "SELECT COUNT (*) AS Opattive" & _
                        " FROM sprighe" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND sp_idelab = " & lIdelab & _
                        " AND sp_quadro = " & CStrSQL(NTSCStr(dttTmp.Rows(dblConteggio).Item("sp_quadro"))) & _
                        " AND sp_idenCF = " & CStrSQL(NTSCStr(dttTmp.Rows(dblConteggio).Item("sp_idenCF")))
                ' With the setting on, active operations are rows with movement/document pairs
                ' A-N, V-F, V-D and C-C, counted whatever their amounts.
                If bConsRigheAZero Then
                    sSQL &= " AND ((sp_tipmov = 'A' AND sp_tipdoc = 'N') OR (sp_tipmov = 'V' AND sp_tipdoc IN ('F', 'D')) OR (sp_tipmov = 'C' AND sp_tipdoc = 'C'))"
                End If
                sSQL &= " GROUP BY sp_quadro, sp_idenCF"
                If bConsRigheAZero = False Then
                    ' With the setting off, every row of the group is counted, but the HAVING
                    ' drops the whole group when its unrounded active sum is zero, so Opattive
                    ' stays 0. TotAttive is rounded, so such a group survives the later filter
                    ' only when rounding turns a non-zero sum into 0. For example, a raw total of
                    ' 0.4 with FLOOR is kept.
                    sSQL &= " HAVING SUM(sp_imponibatt + sp_impostaatt + sp_ivanonespatt + sp_impserv + sp_imponibvaratt + sp_impvaratt) <> 0"
                End If
                dttConteggio = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

                ' No row back means no qualifying operations, and the column keeps its initial 0.
                If dttConteggio.Rows.Count > 0 Then
                    dttTmp.Rows(dblConteggio).Item("Opattive") = NTSCInt(dttConteggio.Rows(0).Item("Opattive"))
                End If
                dttConteggio.Clear()
                dttConteggio.Dispose()

                sSQL = "SELECT COUNT (*) AS Oppassive" & _
                        " FROM sprighe" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND sp_idelab = " & lIdelab & _
                        " AND sp_quadro = " & CStrSQL(NTSCStr(dttTmp.Rows(dblConteggio).Item("sp_quadro"))) & _
                        " AND sp_idenCF = " & CStrSQL(NTSCStr(dttTmp.Rows(dblConteggio).Item("sp_idenCF")))
                If bConsRigheAZero Then
                    ' With the setting on, passive operations are rows with the pairs V-N, A-F and
                    ' A-D.
                    sSQL &= " AND ((sp_tipmov = 'V' AND sp_tipdoc = 'N') OR (sp_tipmov = 'A' AND sp_tipdoc IN ('F', 'D')))"
                End If
                sSQL &= " GROUP BY sp_quadro, sp_idenCF"
                If bConsRigheAZero = False Then
                    sSQL &= " HAVING SUM(sp_imponibpass + sp_impostapass + sp_ivanonesppass + sp_imponibvarpass + sp_impvarpass) <> 0"
                End If
                dttConteggio = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

                If dttConteggio.Rows.Count > 0 Then
                    dttTmp.Rows(dblConteggio).Item("Oppassive") = NTSCInt(dttConteggio.Rows(0).Item("Oppassive"))
                End If
                dttConteggio.Clear()
                dttConteggio.Dispose()
                ' Commits the filled counts so that the Delete calls below remove rows at once
                ' rather than leaving them marked Deleted.
                dttTmp.AcceptChanges()
            Next dblConteggio

            ' 2°: tengo solo le righe con totale a zero e operazioni presenti
            For dblConteggio = dttTmp.Rows.Count - 1 To 0 Step -1
                ' Runs backwards because each Delete followed by AcceptChanges removes the row and
                ' shifts the later indexes. A group is kept when either side has a zero total and
                ' at least one counted operation. Every other group is deleted.
                If (NTSCDec(dttTmp.Rows(dblConteggio).Item("TotAttive")) = 0 And NTSCInt(dttTmp.Rows(dblConteggio).Item("Opattive")) > 0) Or _
                    (NTSCDec(dttTmp.Rows(dblConteggio).Item("TotPassive")) = 0 And NTSCInt(dttTmp.Rows(dblConteggio).Item("Oppassive")) > 0) Then
                Else
                    dttTmp.Rows(dblConteggio).Delete()
                End If
                dttTmp.AcceptChanges()
            Next dblConteggio

            ' True when zero-total groups remain to report, and dttTmp then holds them. On False
            ' the table is cleared and disposed.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        Finally
            dttConteggio.Clear()
            dttConteggio.Dispose()
        End Try

    End Function

    ''' <summary>
    '''     Function che mi ritorna un Datatable "valorizzato" e selezionato conto,quadro, identificativo valorizzato sul temporaneo.
    '''     Si selezionano e raggruppano le righe con codicequadro=FR e dove il campo RIEPILOGATIVO
    '''     è uguale ad <S> e nei campi datdoc, datreg vuoti
    '''     oppure  RIEPILOGATIVO è uguale ad <N>, il campo datreg vuoto e nel campo partita iva non è vuoto
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">Codice ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>Datatable "valorizzato"</returns>
    ''' <remarks></remarks>
    Public Overridable Function RigheConDateNulle_QuadroFR(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            ' Summary rows ('S') are flagged only when both dates are empty. Non-summary rows
            ' ('N') are flagged when the VAT number is filled and the registration date is empty.
            ' sp_pariva <> '' is also false for NULL, so rows with a NULL VAT number are not
            ' flagged.
            sSQL = "SELECT TOP 1 sp_quadro, sp_idenCF, sp_conto" & _
                    " FROM sprighe" & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND sp_idelab = " & lIdelab & _
                    " AND sp_quadro = 'FR'" & _
                    " AND ((sp_riepilogativo = 'S' AND (sp_datdoc IS NULL OR sp_datdoc = '')" & _
                        " AND (sp_datreg IS NULL OR sp_datreg = ''))" & _
                        " OR (sp_riepilogativo = 'N' AND sp_pariva <> ''" & _
                        " AND (sp_datreg IS NULL OR sp_datreg = '')))" & _
                " ORDER BY codditt, sp_progr"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     func che completa la verifica delle righe del temporaneo visualizzando la parte di log
    '''     Si vanno a vedere le righe del temporaneo che hanno quadro=SE e i campi statestnascita o statest =37
    '''     e la partita Iva è nulla o non riempita 
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">Codice ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="strQuadro">quadro del temporaneo</param>
    ''' <param name="dttTmp">Datatable "valorizzato"</param>
    ''' <returns>Datatable "valorizzato"</returns>
    ''' <remarks></remarks>
    Public Overridable Function RigheConIdivaNulloLOG(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef strQuadro As String, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            ' A row matches when either state column is 37 and the VAT id is NULL or blank after
            ' trimming. Only the first match in sp_progr order is returned.
            sSQL = "SELECT TOP 1 sp_quadro, sp_conto, sp_idenCF" & _
                  " FROM sprighe" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND sp_idelab = " & lIdelab & _
                    " AND sp_quadro = 'SE'" & _
                          " AND (sp_statestnasc = 37 OR sp_statest = 37)" & _
                          " AND (sp_idiva IS NULL OR LTRIM(RTRIM(sp_idiva)) = '')" & _
                  " ORDER BY codditt, sp_progr"
            dttTmp = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    '''     func che mi ritorna ByRef un Datatable "valorizzato" e selezionato conto,quadro, identificativo valorizzato sul temporaneo.
    '''     Ed inoltre dichiara e selezione del Datatable dttAll contenente le righe del temporaneo con quadro=BL,tipoop a "A" e idiva
    '''     nullo
    ''' </summary>
    ''' <param name="strDitta">Codice della ditta</param>
    ''' <param name="lIdelab">Codice ID elaborazione che contiene il temporaneo da analizzare</param>
    ''' <param name="strQuadro">quadro del temporaneo</param>
    ''' <param name="strIdencf">identificativo CF/PIVA usato in questa function su identificativo2</param>
    ''' <returns>TRUE/FALSE</returns>
    ''' <remarks></remarks>
    Public Overridable Function RigheConIdivaNullo(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                   ByRef strQuadro As String, ByRef strIdencf As String) As Boolean
        Dim sSQL As String = ""
        Dim dttAll As New DataTable

        Try
            ' Unlike RigheConIdivaNulloLOG, only a NULL sp_idiva counts here; an empty string does
            ' not.
            sSQL = "SELECT TOP 1 sp_quadro, sp_idenCF" & _
                  " FROM sprighe" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND sp_idelab = " & lIdelab & _
                  " AND sp_quadro = 'BL'" & _
                  " AND sp_tipopbl = 'A'" & _
                  " AND sp_idiva IS NULL" & _
                  " ORDER BY codditt, sp_progr"
            dttAll = OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)

            ' The ByRef outputs are set only when a row is found. On False they keep the caller's
            ' values.
            If dttAll.Rows.Count > 0 Then
                strQuadro = NTSCStr(dttAll.Rows(0).Item("sp_quadro"))
                strIdencf = NTSCStr(dttAll.Rows(0).Item("sp_idenCF"))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))

        Finally
            ' The values have already been copied into strings before the table is cleared and
            ' disposed here.
            dttAll.Clear()
            dttAll.Dispose()
        End Try

    End Function

#End Region

End Class
