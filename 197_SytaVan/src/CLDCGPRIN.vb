' Loads one accounting registration, identified by company, date and number, into a DataSet for
' editing, together with its related data. The three Apri overloads chain from the fewest
' parameters to the most, and each first offers the call to a custom handler through
' CheckInvokeCustomFunction. The full overload rebuilds the DataSet layout with
' Apri_Crea_Tabelle_Temporanee, reads the registration lines joined with account, currency,
' causale and VAT-code descriptions, and validates the causale. It then calls a chain of
' Apri_Carica_* loaders that fill more tables. Other results come back through ByRef flags and
' register fields, and exceptions are rethrown as NTSException.
Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    Public gnCrighe As Integer = 0

    ''' <summary>
    ''' Adds nothing to the base initialisation; state of this class that needs the application
    ''' object should be set up after MyBase.Init has run.
    ''' </summary>
    Public Overrides Sub Init(ByVal Applic As CLE__APP)
        MyBase.Init(Applic)
    End Sub

    ''' <summary>
    ''' Questa funzione prov a caricare una registrazione contabile attraverso la sua chiave primaria (ditta, data, numero)
    ''' </summary>
    ''' <returns>True per indicare il corretto esito della funzione, False in caso di errore</returns>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal strDatreg As String, _
                          ByVal lNumreg As Integer, ByRef strPnint As String, _
                          ByVal bTestaPnInt As Boolean, ByRef ds As DataSet, _
                          ByVal lModuliAbilitatiDitta As Integer, ByVal bGestRatei As Boolean, _
                          ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, _
                          ByVal bCespiti As Boolean, ByRef bRegistrazIva As Boolean, ByRef bIvaIndedManuale As Boolean, _
                            ByRef bAutoDoubleIvaSTD As Boolean, ByRef bCausaleSpecifica As Boolean, ByRef dttTabcauc As DataTable, _
                          ByRef nEscomp As Integer, _
                          ByRef bRegNonModifCanc As Boolean, ByRef strTregiva1 As String, ByRef nRegiva1 As Integer, ByRef strAlfpro1 As String, ByRef nNumpro1 As Integer, _
                          ByRef strTregiva2 As String, ByRef nRegiva2 As Integer, ByRef strAlfpro2 As String, ByRef nNumpro2 As Integer, ByRef bCausale99 As Boolean, ByRef strErr As String) As Boolean

        Try

            ' Shortest form: goes straight to the full overload with bCa2 fixed to False and both
            ' trailing integers at 0, so any change to bCa2 is not reported to this caller.
            Return Apri(strDitta, strDatreg, lNumreg, strPnint, bTestaPnInt, ds, lModuliAbilitatiDitta, bGestRatei, bProfessionista, _
                bRitenute, bCespiti, bRegistrazIva, bIvaIndedManuale, bAutoDoubleIvaSTD, bCausaleSpecifica, dttTabcauc, nEscomp, bRegNonModifCanc, _
                strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, False, 0, 0)

        Catch ex As Exception


            ' Any failure is rethrown wrapped in NTSException, so callers see a False return
            ' only for handled conditions.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Questa funzione prov a caricare una registrazione contabile attraverso la sua chiave primaria (ditta, data, numero)
    ''' </summary>
    ''' <returns>True per indicare il corretto esito della funzione, False in caso di errore</returns>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal strDatreg As String, _
                          ByVal lNumreg As Integer, ByRef strPnint As String, _
                          ByVal bTestaPnInt As Boolean, ByRef ds As DataSet, _
                          ByVal lModuliAbilitatiDitta As Integer, ByVal bGestRatei As Boolean, _
                          ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, _
                          ByVal bCespiti As Boolean, ByRef bRegistrazIva As Boolean, ByRef bIvaIndedManuale As Boolean, _
                            ByRef bAutoDoubleIvaSTD As Boolean, ByRef bCausaleSpecifica As Boolean, ByRef dttTabcauc As DataTable, _
                          ByRef nEscomp As Integer, _
                          ByRef bRegNonModifCanc As Boolean, ByRef strTregiva1 As String, ByRef nRegiva1 As Integer, ByRef strAlfpro1 As String, ByRef nNumpro1 As Integer, _
                          ByRef strTregiva2 As String, ByRef nRegiva2 As Integer, ByRef strAlfpro2 As String, ByRef nNumpro2 As Integer, ByRef bCausale99 As Boolean, ByRef strErr As String, _
                          ByRef bCa2 As Boolean) As Boolean

        Dim oTmp As Object
        Dim oIn As ArrayList
        Try

            oTmp = Nothing
            ' Arguments are packed in declaration order so a custom handler can read and replace
            ' them; index 3 is strPnint, 5 is ds and 28 is bCa2, and the read-back below depends
            ' on exactly this order.
            oIn = New ArrayList(New Object() {strDitta, strDatreg, lNumreg, strPnint, bTestaPnInt, ds, lModuliAbilitatiDitta, bGestRatei, bProfessionista, _
                bRitenute, bCespiti, bRegistrazIva, bIvaIndedManuale, bAutoDoubleIvaSTD, bCausaleSpecifica, dttTabcauc, nEscomp, bRegNonModifCanc, _
                strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, bCa2})
            ' When a custom implementation handles the call, its values replace every ByRef
            ' parameter from the same list positions and its result is returned, so the standard
            ' code below is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oTmp) Then
                strPnint = NTSCStr(oIn(3))
                ds = CType(oIn(5), DataSet)
                bRegistrazIva = CBool(oIn(11))
                bIvaIndedManuale = CBool(oIn(12))
                bAutoDoubleIvaSTD = CBool(oIn(13))
                bCausaleSpecifica = CBool(oIn(14))
                dttTabcauc = CType(oIn(15), DataTable)
                nEscomp = NTSCInt(oIn(16))
                bRegNonModifCanc = CBool(oIn(17))
                strTregiva1 = NTSCStr(oIn(18))
                nRegiva1 = NTSCInt(oIn(19))
                strAlfpro1 = NTSCStr(oIn(20))
                nNumpro1 = NTSCInt(oIn(21))
                strTregiva2 = NTSCStr(oIn(22))
                nRegiva2 = NTSCInt(oIn(23))
                strAlfpro2 = NTSCStr(oIn(24))
                nNumpro2 = NTSCInt(oIn(25))
                bCausale99 = CBool(oIn(26))
                strErr = NTSCStr(oIn(27))
                bCa2 = CBool(oIn(28))
                Return CBool(oTmp)
            End If

            ' Standard path: delegates to the full overload with both task-related integers at 0.
            ' bCa2 stays ByRef, so the caller sees it if the full overload switches it off.
            Return Apri(strDitta, strDatreg, lNumreg, strPnint, bTestaPnInt, ds, lModuliAbilitatiDitta, bGestRatei, bProfessionista, _
                bRitenute, bCespiti, bRegistrazIva, bIvaIndedManuale, bAutoDoubleIvaSTD, bCausaleSpecifica, dttTabcauc, nEscomp, bRegNonModifCanc, _
                strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, bCa2, 0, 0)

        Catch ex As Exception


            ' No query text exists at this level, so GestError receives an empty string.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function
    ''' <summary>
    ''' Questa funzione prov a caricare una registrazione contabile attraverso la sua chiave primaria (ditta, data, numero)
    ''' </summary>
    ''' <returns>True per indicare il corretto esito della funzione, False in caso di errore</returns>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, _
                          ByRef strPnint As String, _
                          ByVal bTestaPnInt As Boolean, _
                          ByRef ds As DataSet, ByVal lModuliAbilitatiDitta As Integer, ByVal bGestRatei As Boolean, _
                          ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, _
                          ByRef bRegistrazIva As Boolean, ByRef bIvaIndedManuale As Boolean, ByRef bAutoDoubleIvaSTD As Boolean, ByRef bCausaleSpecifica As Boolean, ByRef dttTabcauc As DataTable, ByRef nEscomp As Integer, _
                            ByRef bRegNonModifCanc As Boolean, ByRef strTregiva1 As String, ByRef nRegiva1 As Integer, ByRef strAlfpro1 As String, ByRef nNumpro1 As Integer, _
                          ByRef strTregiva2 As String, ByRef nRegiva2 As Integer, ByRef strAlfpro2 As String, ByRef nNumpro2 As Integer, ByRef bCausale99 As Boolean, ByRef strErr As String, _
                          ByRef bCa2 As Boolean, ByVal lIIttproesebappo As Integer, ByVal lIItttasks As Integer) As Boolean

        Dim strSQL As String = ""

        Dim dttTemp As DataTable = New DataTable
        Dim dttApp As DataTable = New DataTable
        Dim nMoviLoadded As Integer = 0
        Dim bAutoDoubleIva As Boolean = False
        Dim oTmp As Object
        Dim oIn As ArrayList
        Try

            oTmp = Nothing
            ' Same packing as the shorter overloads, plus the two ByVal integers at indexes 29 and
            ' 30; these are inputs only and are not read back.
            oIn = New ArrayList(New Object() {strDitta, strDatreg, lNumreg, strPnint, bTestaPnInt, ds, lModuliAbilitatiDitta, bGestRatei, bProfessionista, _
                bRitenute, bCespiti, bRegistrazIva, bIvaIndedManuale, bAutoDoubleIvaSTD, bCausaleSpecifica, dttTabcauc, nEscomp, bRegNonModifCanc, _
                strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, bCa2, lIIttproesebappo, lIItttasks})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oIn, oTmp) Then
                strPnint = NTSCStr(oIn(3))
                ds = CType(oIn(5), DataSet)
                bRegistrazIva = CBool(oIn(11))
                bIvaIndedManuale = CBool(oIn(12))
                bAutoDoubleIvaSTD = CBool(oIn(13))
                bCausaleSpecifica = CBool(oIn(14))
                dttTabcauc = CType(oIn(15), DataTable)
                nEscomp = NTSCInt(oIn(16))
                bRegNonModifCanc = CBool(oIn(17))
                strTregiva1 = NTSCStr(oIn(18))
                nRegiva1 = NTSCInt(oIn(19))
                strAlfpro1 = NTSCStr(oIn(20))
                nNumpro1 = NTSCInt(oIn(21))
                strTregiva2 = NTSCStr(oIn(22))
                nRegiva2 = NTSCInt(oIn(23))
                strAlfpro2 = NTSCStr(oIn(24))
                nNumpro2 = NTSCInt(oIn(25))
                bCausale99 = CBool(oIn(26))
                strErr = NTSCStr(oIn(27))
                bCa2 = CBool(oIn(28))
                Return CBool(oTmp)
            End If

            ' Outputs are reset before anything is read. An early return therefore leaves the VAT
            ' flags off and both register types as a single space with number 0.
            bRegistrazIva = False
            strTregiva1 = " "
            strTregiva2 = " "
            nRegiva1 = 0
            nRegiva2 = 0
            bIvaIndedManuale = False
            bCausaleSpecifica = False

            'Carica l'opzione di autodoppiaIVA
            bAutoDoubleIvaSTD = CBool(GetSettingBus("BSCGPRIN", "OPZIONI", ".", "AutoDoubleIva", "-1", " ", "-1"))

            'crea le tabelle temporanee 
            If Not Apri_Crea_Tabelle_Temporanee(ds) Then
                Return False
            End If

            'Carica i dati prinot
            strSQL = "SELECT prinot.*, anagra.an_descr1, anagra.an_cksegno, asd_desunpro" & _
                                ", anagra.an_tipo, anagra.an_flci, anagra.an_partite, anagra.an_scaden, anagra.an_tpsogiva" & _
                                ", anagradef.an_descr1 as an_descr1d" & _
                                ", anagra.an_accperi" & _
                                ", anagradef.an_cksegno as an_cksegnod" & _
                                ", anagradef.an_tipo as an_tipod" & _
                                ", anagradef.an_partite as an_partited" & _
                                ", anagradef.an_scaden as an_scadend" & _
                                ", anagradef.an_tpsogiva as an_tpsogivad" & _
                                ", anagra.an_codpcon" & _
                                ", tb_desvalu, tb_descauc, tb_desciva" & _
                                ", anagracon.an_descr1 as descontrop" & _
                                ", isnull(tb_revcharge, 'N') as tb_revcharge" & _
                                ", tb_tipmov " & _
                        " FROM ((((((PRINOT INNER JOIN ANAGRA ON PRINOT.PN_CONTO = ANAGRA.AN_CONTO AND anagra.codditt = prinot.codditt) " & _
                            " LEFT JOIN anagra as ANAGRADEF on prinot.pn_contodef = anagradef.an_conto and prinot.codditt = anagradef.codditt) " & _
                            " LEFT JOIN anaditasd ON prinot.codditt = anaditasd.codditt AND prinot.pn_escomp = anaditasd.asd_numesco AND prinot.pn_codstsa = anaditasd.asd_numprogr) " & _
                            " LEFT JOIN anagra as ANAGRACON on prinot.pn_controp = anagracon.an_conto and prinot.codditt = anagracon.codditt) " & _
                            " LEFT JOIN tabvalu ON prinot.pn_codvalu = tabvalu.tb_codvalu) " & _
                            " LEFT JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc) " & _
                            " LEFT JOIN tabciva ON prinot.pn_codiva = tabciva.tb_codciva " & _
                        " WHERE pn_datreg = " & CDataSQL(strDatreg) & _
                        " AND pn_numreg = " & lNumreg & _
                        " AND prinot.codditt = " & CStrSQL(strDitta)

            ' When bTestaPnInt is True, the registration must also carry the given pn_integr
            ' value. Otherwise strPnint is ignored here and later overwritten from the first row.
            If Not bTestaPnInt Then
                strSQL = strSQL & " ORDER BY pn_datreg, pn_numreg, pn_riga"
            Else
                strSQL = strSQL & " AND pn_integr = " & CStrSQL(strPnint) & " ORDER BY pn_datreg, pn_numreg, pn_riga"
            End If

            dttTemp = OpenRecordset(strSQL)

            ' A positive number with no rows means the registration is absent. This returns True
            ' with the empty tables built above and the reset outputs, so callers must look at the
            ' tables to know whether anything was found.
            If lNumreg > 0 And dttTemp.Rows.Count = 0 Then
                'Non è stata trovata nessuna registrazione
                Return (True)
            End If

            ' When the number is zero or negative and no rows came back, the header checks are
            ' skipped but the loaders below still run.
            If dttTemp.Rows.Count > 0 Then
                ' Header values come from the first line only. pn_flst 'S' marks the registration
                ' as not modifiable or deletable, and pn_integr and pn_escomp go to the ByRef
                ' outputs.
                bRegNonModifCanc = IIf(dttTemp.Rows(0)("pn_flst").ToString = "S", True, False)
                strPnint = dttTemp.Rows(0)("pn_integr").ToString
                nEscomp = NTSCInt(dttTemp.Rows(0)("pn_escomp"))

                ' The requested bCa2 mode is checked against the fiscal year. If TABESCO has
                ' tb_gestcadp 'N' in any case, bCa2 is switched off, which also changes which
                ' analytics loader runs below. With no TABESCO row the requested value is kept.
                If bCa2 And lNumreg > 0 Then
                    strSQL = "SELECT tb_gestcadp FROM tabesco WHERe codditt = " & CStrSQL(strDitta) & " AND tb_codesco = " & nEscomp
                    dttApp = OpenRecordset(strSQL)
                    If dttApp.Rows.Count > 0 Then
                        If NTSCStr(dttApp.Rows(0)("tb_gestcadp")).ToUpper = "N" Then
                            bCa2 = False
                        End If
                    End If
                    dttApp.Clear()
                    dttApp = Nothing
                End If
                'Cerco se le causali utilizzate sono esistenti
                If Not ValCodiceDb(dttTemp.Rows(0)("pn_causale").ToString, dttTemp.Rows(0)("codditt").ToString, "TABCAUC", "N", "", dttTabcauc, "", "", "") Then
                    ' The causale code is shown between bars in the translated message, and False
                    ' tells the caller to read strErr.
                    strErr = oApp.Tr(Me, 127971816704843750, "Causale contabile |" & dttTemp.Rows(0)("pn_causale").ToString & "| inesistente")
                    Return False
                End If
                ' Any register type other than empty or a single space marks a VAT registration:
                ' 'A' sets bRegistrazIva, while ' ' leaves it False.
                If dttTabcauc.Rows(0).Item("tb_tipreg").ToString <> "" And dttTabcauc.Rows(0).Item("tb_tipreg").ToString <> " " Then
                    bRegistrazIva = True
                End If
                'Applico il riporto del doppio IVA in base al tipo di movimento 
                If dttTabcauc.Rows(0).Item("tb_tipmov").ToString = "E" Then
                    'Se il tipo movimento è BENI IN ENTRATA
                    bAutoDoubleIva = False
                Else
                    ' Other movement types take the option loaded above. Only this local value
                    ' goes to the line loader, while bAutoDoubleIvaSTD still returns the raw
                    ' option.
                    bAutoDoubleIva = bAutoDoubleIvaSTD
                End If

                ' The chart comparison ignores case and uses an_codpcon of the account on the
                ' first line. A mismatch stops the load before any line is loaded.
                If dttTabcauc.Rows(0).Item("tb_codpcon").ToString.Trim <> "" Then
                    'se alla causale è associato un piano dei conti
                    If dttTabcauc.Rows(0).Item("tb_codpcon").ToString.ToUpper <> dttTemp.Rows(0).Item("an_codpcon").ToString.ToUpper Then
                        'Se il piano dei conti associato alla causale è diverso da quello utilizzato dalla ditta in uso
                        strErr = oApp.Tr(Me, 127971821326250000, "La causale selezionata è associata ad un piano dei conti diverso da quello utilizzato dalla ditta in uso!")
                        Return False
                    End If

                    'Se il piano dei conti associato alla causale è lo stesso utilizzato dalla ditta in uso è abilitata la gestione della causale specifica
                    bCausaleSpecifica = True
                End If

                ' Loads the causale settings for the causale code read as an integer; the second
                ' argument is True only when lNumreg is -1.
                If Not CaricaArrayCaucset(NTSCInt(dttTemp.Rows(0)("pn_causale")), IIf(lNumreg = -1, True, False), ds) Then
                    Return False
                End If
            End If

            'Carica righe prinot e movi iva
            If Not Apri_Carica_prinot(ds, dttTemp, lModuliAbilitatiDitta, bGestRatei, bIvaIndedManuale, bAutoDoubleIva, strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, bCa2, dttTabcauc) Then
                Return False
            End If

            'Carica testata pnnote
            If Not Apri_Carica_Pnnote(ds, strDitta, strDatreg, lNumreg) Then
                Return False
            End If

            'Carica le scadenze
            If Not Apri_Carica_Scaden(ds, strDitta, strDatreg, lNumreg, False, 0, strPnint, "") Then
                Return False
            End If

            'Carica ana provvisorie
            If Not bCa2 Then
                ' Analytics: without bCa2, the PRIANA loader runs only when module bit 128 is set.
                ' With bCa2 the alternate loader runs whatever the module bits are.
                If (lModuliAbilitatiDitta And 128) <> 0 Then
                    If Not Apri_Carica_Priana(ds, strDitta, strDatreg, lNumreg) Then
                        Return False
                    End If
                End If
            Else
                If Not Apri_Carica_Priana2(ds, strDitta, strDatreg, lNumreg) Then
                    Return False
                End If
            End If

            ' Needs analytics (bit 128 or bCa2) and bit 131072. For example, 131200 (131072 + 128)
            ' loads it, while 128 alone does not. The two integers given to the full overload are
            ' passed through only here.
            If ((lModuliAbilitatiDitta And 128) <> 0 Or bCa2) And (lModuliAbilitatiDitta And 131072) <> 0 Then
                'Carica ttproesec
                If Not Apri_Carica_Ttproesec(ds, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks, bCa2) Then
                    Return False
                End If
            End If

            ' Professional, withholding and asset data load only when the caller's flags ask for
            ' them, and each failure stops the load.
            If bProfessionista Then
                'Carica professionisti
                If Not Apri_Carica_Professionisti(ds, strDitta, strDatreg, lNumreg) Then
                    Return False
                End If
            End If

            If bRitenute Then
                'Carica ritenute
                If Not Apri_Carica_Ritenute(ds, strDitta, strDatreg, lNumreg) Then
                    Return False
                End If
            End If

            If bCespiti Then
                'Carica cespiti e ammortamenti
                If Not Apri_Carica_Cespiti(ds, strDitta, strDatreg, lNumreg) Then
                    Return False
                End If
            End If

            'Carica beni usati
            If Not Apri_Carica_BeniUsati(ds, strDitta, strDatreg, lNumreg) Then
                Return False
            End If

            ' Reached only after every loader that ran has returned True.
            Return True


        Catch ex As Exception

            ' strSQL holds the last query built in this method, so the error report shows the
            ' statement that was running or last ran.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function
    ''' <summary>
    ''' Builds empty tables with the database column layout plus xx_ working columns, so the loaders
    ''' can store values that are not PRINOT or MOVIVA fields. The caller's old DataSet has its
    ''' tables cleared, and then the ByRef ds is pointed at a new one.
    ''' </summary>
    Public Overridable Function Apri_Crea_Tabelle_Temporanee(ByRef ds As DataSet) As Boolean

        Dim strFunzione As String = ""


        Try


            'Svuota dataset
            ds.Tables.Clear()

            'resetta struttura dataset per accogliere nuovi record
            ds = OpenRecordset("SELECT top 1 * FROM prinot WHERE codditt = '.,.' AND pn_datreg = '1900-1-1' AND pn_numreg = -1", , "PRINOT")
            ' The query above only serves to get the PRINOT column layout, because its filter
            ' values are chosen to match no stored registration. Clear drops any row that still
            ' came back.
            ds.Tables("PRINOT").Clear()
            ' Working columns: their types matter to the code that fills them. xx_importoda and
            ' xx_impvalda are Decimal, while xx_cd, xx_mastrod and xx_ccd are Integer.
            ds.Tables("PRINOT").Columns.Add("xx_tpsogiva", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_tipo", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_sosppr", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_conto", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_descontrop", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_flci", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_accperi", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_desvalu", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_descss", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_importoda", GetType(Decimal))
            ds.Tables("PRINOT").Columns.Add("xx_impvalda", GetType(Decimal))
            ds.Tables("PRINOT").Columns.Add("xx_daraved", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_tcd", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_cd", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_mastrod", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_ccd", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_desriga", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_helpriga", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_propobb", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_cksegno", GetType(String))   'variabile che gestisce il segno del conto corrispondente nel momento in cui 
            ds.Tables("PRINOT").Columns.Add("xx_tipoop", GetType(String))   'variabile che gestisce il tipo di operazione del conto corrispondente nel momento in cui 

            ds.Tables("PRINOT").Columns.Add("xx_autdescau", GetType(String))

            ds.Tables("PRINOT").Columns.Add("xx_autimpss", GetType(String))

            ' From here to xx_codcacaa the working columns are Integer, except the strings
            ' xx_impnonm and xx_codcacad.
            ds.Tables("PRINOT").Columns.Add("xx_autimp", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_incrtot1", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_incrtot2", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_autcontr", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_order", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_impnonm", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_autconto", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_codcacad", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_codcacaa", GetType(Integer))

            'CaucSet
            OpenRecordset("SELECT top 1 * FROM caucset WHERE cs_codcauc = -1", , "CAUCSET", ds)
            ' Same pattern for CAUCSET: the -1 causale code reads the layout only and Clear
            ' empties it. This table is added to the existing ds rather than replacing it.
            ds.Tables("CAUCSET").Clear()
            SetTableDefaultValueFromDB("CAUCSET", ds)


            'MOVIVA
            OpenRecordset("SELECT top 1 * FROM moviva WHERE codditt = '.,.' AND mi_datreg = '1900-1-1' AND mi_numreg = -1", , "MOVIVA", ds)
            ' MOVIVA is added to ds the same way and gets its own working columns, including a
            ' DateTime one.
            ds.Tables("MOVIVA").Clear()
            ds.Tables("MOVIVA").Columns.Add("xx_descr1", GetType(String))
            ds.Tables("MOVIVA").Columns.Add("xx_desciva", GetType(String))
            ds.Tables("MOVIVA").Columns.Add("xx_revcharge", GetType(String))
            ds.Tables("MOVIVA").Columns.Add("xx_rsmvidim", GetType(String))
            ds.Tables("MOVIVA").Columns.Add("xx_rsmdtvidim", GetType(DateTime))

            ' Added to PRINOT after MOVIVA is created, so it becomes the last PRINOT column.
            ds.Tables("PRINOT").Columns.Add("xx_tipmov", GetType(String))

            ' Marks the empty layout as unchanged, so only rows the loaders add later count as
            ' pending changes.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception


            ' strFunzione is never assigned in this method, so the error report carries no query
            ' text.
            Throw New NTSException(GestError(ex, Me, strFunzione, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Shorter signature for callers without causale analytics: it delegates to the overload that
    ''' also takes bCa2 and the causale table, passing False and Nothing. It returns that overload's
    ''' result unchanged.
    ''' </summary>
    Public Overridable Function Apri_Carica_prinot(ByRef ds As DataSet, ByRef dttIn As DataTable, ByVal lModuliAbilitatiDitta As Integer, ByVal bGestRatei As Boolean, ByRef bIvaIndedManuale As Boolean, ByVal bAutoDoubleIva As Boolean, ByRef strTregiva1 As String, ByRef nRegiva1 As Integer, ByRef strAlfpro1 As String, ByRef nNumpro1 As Integer, ByRef strTregiva2 As String, ByRef nRegiva2 As Integer, ByRef strAlfpro2 As String, ByRef nNumpro2 As Integer, ByRef bCausale99 As Boolean, ByRef strErr As String) As Boolean

        Try

            Return Apri_Carica_prinot(ds, dttIn, lModuliAbilitatiDitta, bGestRatei, bIvaIndedManuale, bAutoDoubleIva, strTregiva1, nRegiva1, strAlfpro1, nNumpro1, strTregiva2, nRegiva2, strAlfpro2, nNumpro2, bCausale99, strErr, False, Nothing)


        Catch ex As Exception


            ' Wraps any failure in NTSException, like the other methods of the class, so this
            ' method itself never returns False because of an exception.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

        End Try



    End Function



End Class
