' Refreshes the personal data stored on the curighe rows of one company and elaboration from the
' master records, and merges rows that share a progressive. AggiornaDataiDaANAGRA reads one year
' from curighe and then, for each row of the table it is given, looks up the master record through
' RitornaANAGRA and rewrites the identity, birthplace and foreign-residence columns. It then folds
' every progressive with several rows into its lowest row and deletes the others.
' RigheConImportiAZero is a separate check for a live row whose amounts are all zero. Both methods
' report errors as NTSException carrying the SQL text last built.
Imports System.Data.Common
Imports System.Data
Imports System.Data.SqlClient

Imports NTSEventi

Partial Public Class CLDPEM770
    Inherits CLD__BASE

    ''' <summary>
    ''' Each row of dttT must carry cu_dconto and cu_dprogr, which pick both the master record and
    ''' the curighe rows to rewrite. The merge step runs over the whole elaboration, even when dttT
    ''' is empty. The method returns True when it finishes and otherwise throws.
    ''' </summary>
    Public Overridable Function AggiornaDataiDaANAGRA(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal dttT As DataTable) As Boolean
        ' lngAnnoCorrente is used only as the row index in both loops. lngLastAnno stays 0 when
        ' the elaboration has no rows.
        Dim lngAnnoCorrente As Integer = 0
        Dim lngLastAnno As Integer = 0
        Dim dtrAnagra As DataRow
        Dim strSQL As String = ""
        Dim dttAnagra As New DataTable

        Try
            ' The year lookup runs only when there are rows to refresh, because only the per-row
            ' lookups use it.
            If dttT.Rows.Count > 0 Then
                ' The ORDER BY together with TOP 1 takes the year from the lowest cu_riga of the
                ' elaboration, so a single year is used for every lookup.
                strSQL = "SELECT TOP 1 cu_anno FROM curighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                  " AND cu_idelab = " & lIDElab & _
                  " ORDER BY codditt, cu_idelab, cu_riga"

                dttAnagra = OpenRecordset(strSQL)
                If dttAnagra.Rows.Count > 0 Then
                    lngLastAnno = CLN__STD.NTSCInt(dttAnagra.Rows(0).Item("cu_anno"))
                End If
                dttAnagra.Clear()
                dttAnagra.Dispose()
            End If

            ' The rows are processed one at a time, and each one issues its own UPDATE against the
            ' database.
            For lngAnnoCorrente = 0 To dttT.Rows.Count - 1
                ' When RitornaANAGRA returns False, the row is skipped and its curighe columns
                ' keep their previous values. Only the True branch reads dttAnagra.Rows(0).
                If Not RitornaANAGRA(strDitta, CLN__STD.NTSCInt(dttT.Rows(lngAnnoCorrente).Item("cu_dconto")), dttAnagra, lngLastAnno) Then
                Else
                    dtrAnagra = dttAnagra.Rows(0)

                    ' Each column falls back when its preferred source is blank. The tax code
                    ' takes an_pariva when an_codfis is blank, and the surname takes an_descr1
                    ' when an_cognome is blank. A blank first name or birth date is written as SQL
                    ' NULL. IIf evaluates both arguments, so each conversion runs whichever way
                    ' the test goes. The statement ends with a comma because the foreign-residence
                    ' block always follows.
                    strSQL = "UPDATE curighe SET cu_dcodfisdip = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_codfis")).Trim = "", CLN__STD.NTSCStr(dtrAnagra.Item("an_pariva")), CLN__STD.NTSCStr(dtrAnagra.Item("an_codfis"))).ToString) & _
                      ", cu_dcognomedip = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_cognome")).Trim = "", CLN__STD.NTSCStr(dtrAnagra.Item("an_descr1")), CLN__STD.NTSCStr(dtrAnagra.Item("an_cognome"))).ToString) & _
                      ", cu_dnomedip = " & IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_nome")).Trim = "", "NULL", CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_nome")).Trim)).ToString & _
                      ", cu_dsesso = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_sesso"))) & _
                      ", cu_ddatnasc = " & IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_datnasc")).Trim = "", "NULL", CLN__STD.CDataSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_datnasc")))).ToString & ","

                    ' The town of birth is used only when a town code and a town name are both
                    ' present. The province is added only when it is non-blank, and both values
                    ' are stored in upper case.
                    If CLN__STD.NTSCStr(dtrAnagra.Item("an_codcomn")).Trim <> "" And CLN__STD.NTSCStr(dtrAnagra.Item("an_citnasc")).Trim <> "" Then
                        strSQL &= " cu_dcitnasc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_citnasc")).ToUpper) & ","
                        If CLN__STD.NTSCStr(dtrAnagra.Item("an_pronasc")).Trim <> "" Then
                            strSQL &= " cu_dpronasc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_pronasc")).ToUpper) & ","
                        End If
                    Else
                        ' With no usable town of birth, the state description is written as the
                        ' town of birth and the province is set to 'EE'. If the state description
                        ' is also blank, neither column is touched.
                        If CLN__STD.NTSCStr(dtrAnagra.Item("tb_desstat")).Trim <> "" Then
                            strSQL &= " cu_dcitnasc =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("tb_desstat")).ToUpper) & ", cu_dpronasc = 'EE',"
                        End If
                    End If

                    ' Only an_soggresi = "N" fills the foreign columns, and the comparison ignores
                    ' case. The foreign tax code falls back to an_codfis when an_codfisest is
                    ' blank. Any other value, including a blank one, clears those columns and sets
                    ' the state code to 0.
                    If CLN__STD.NTSCStr(dtrAnagra.Item("an_soggresi")).ToUpper = "N" Then
                        strSQL &= " cu_dcodfisest = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_codfisest")).Trim = "", CLN__STD.NTSCStr(dtrAnagra.Item("an_codfis")), CLN__STD.NTSCStr(dtrAnagra.Item("an_codfisest"))).ToString) & _
                        ", cu_dcitest = " & IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_citta")).Trim = "", "NULL", CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_citta")).Trim)).ToString & _
                        ", cu_dindirest = " & IIf(CLN__STD.NTSCStr(dtrAnagra.Item("an_indir")).Trim = "", "NULL", CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAnagra.Item("an_indir")).Trim)).ToString & _
                        ", cu_dcodstatest = " & CLN__STD.NTSCInt(dtrAnagra.Item("tb_cod770"))
                    Else
                        strSQL &= " cu_dcodfisest = NULL, cu_dcitest = NULL, cu_dindirest = NULL, cu_dcodstatest = 0"

                    End If

                    ' The WHERE clause narrows the update to the same company, elaboration,
                    ' account and progressive as the current dttT row. That can match more than
                    ' one cu_riga, and the merge below then collapses those rows.
                    strSQL &= " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cu_idelab = " & lIDElab & _
                    " AND cu_dconto = " & CLN__STD.NTSCInt(dttT.Rows(lngAnnoCorrente).Item("cu_dconto")) & _
                    " AND cu_dprogr = " & CLN__STD.NTSCInt(dttT.Rows(lngAnnoCorrente).Item("cu_dprogr"))

                    dtrAnagra = Nothing

                    ' Each row's update runs as soon as it is built. A failure on one row throws,
                    ' and the updates already executed stay applied.
                    Execute(strSQL)

                End If

                ' The lookup table is emptied before the next RitornaANAGRA call fills it again.
                dttAnagra.Clear()
                dttAnagra.Dispose()
            Next

            'Ora cancello i progressivi doppi cioè con righe maggiori di 1 
            'e li traformo in un unica riga cancellando le righe successive
            'ALGORITMO:
            'Idea di fondo: riporto tutti i campi animati nella prima riga
            'Sommo tutti i campi importi
            'NB: i campi importi verranno sommati a quelli della prima riga che sono
            'già ok perchè riallineati da dati applicativi
            'Cancello le ulteriori righe successive alla prima con cu_riga > PrimaRiga

            'Seleziona i progressivi con più di una riga
            strSQL = "SELECT cu_idelab, cu_dprogr, MIN(cu_riga) AS cu_riga," & _
            " SUM(cu_htotlordo) AS cu_htotlordo," & _
            " SUM(cu_hnonsogg) AS cu_hnonsogg, " & _
            " SUM(cu_haltrinonsogg) AS cu_haltrinonsogg," & _
            " SUM(cu_himpon) AS cu_himpon," & _
            " SUM(cu_hritacc) AS cu_hritacc," & _
            " SUM(cu_hritimp) AS cu_hritimp," & _
            " SUM(cu_hritsosp) AS cu_hritsosp," & _
            " SUM(cu_haddregacc) AS cu_haddregacc," & _
            " SUM(cu_haddregimp) AS cu_haddregimp," & _
            " SUM(cu_haddregsosp) AS cu_haddregsosp," & _
            " SUM(cu_haddcomacc) AS cu_haddcomacc," & _
            " SUM(cu_haddcomimp) AS cu_haddcomimp," & _
            " SUM(cu_haddcomsosp) AS cu_haddcomsosp," & _
            " SUM(cu_himponprec) AS cu_himponprec," & _
            " SUM(cu_hritprec) AS cu_hritprec," & _
            " SUM(cu_hprritenutdit) AS cu_hprritenutdit," & _
            " SUM(cu_hprritenutper) AS cu_hprritenutper," & _
            " SUM(cu_hsperimb) AS cu_hsperimb," & _
            " SUM(cu_hritrimb) AS cu_hritrimb," & _
            " SUM(cu_himpaltricontrib) AS cu_himpaltricontrib," & _
            " SUM(cu_hcontribdovuti) AS cu_hcontribdovuti," & _
            " SUM(cu_hcontribversati) AS cu_hcontribversati," & _
            " SUM(cu_hsommefallimento) AS cu_hsommefallimento," & _
            " SUM(cu_hsommecuratore) AS cu_hsommecuratore," & _
            " SUM(cu_himponibaltrisogg) AS cu_himponibaltrisogg," & _
            " SUM(cu_hritaccaltrisogg) AS cu_hritaccaltrisogg," & _
            " SUM(cu_hritimpaltrisogg) AS cu_hritimpaltrisogg," & _
            " SUM(cu_hritsospaltrisogg) AS cu_hritsospaltrisogg," & _
            " SUM(cu_haddregaccaltri) AS cu_haddregaccaltri," & _
            " SUM(cu_haddregimpaltri) AS cu_haddregimpaltri," & _
            " SUM(cu_haddregsospaltri) AS cu_haddregsospaltri," & _
            " SUM(cu_haddcomaccaltri) AS cu_haddcomaccaltri," & _
            " SUM(cu_haddcomimpaltri) AS cu_haddcomimpaltri," & _
            " SUM(cu_haddcomsospaltri) AS cu_haddcomsospaltri," & _
            " SUM(cu_hsommeerogate1) AS cu_hsommeerogate1," & _
            " SUM(cu_hritenuteoperate1) AS cu_hritenuteoperate1," & _
            " SUM(cu_hsommeerogate2) AS cu_hsommeerogate2," & _
            " SUM(cu_hritenuteoperate2) AS cu_hritenuteoperate2," & _
            " SUM(cu_hsommecorrespr) AS cu_hsommecorrespr," & _
            " SUM(cu_hritenoperespr) AS cu_hritenoperespr," & _
            " SUM(cu_hindensommecorr) AS cu_hindensommecorr," & _
            " SUM(cu_hindenritenutop) AS cu_hindenritenutop," & _
            " SUM(cu_hindenessomme) AS cu_hindenessomme," & _
            " SUM(cu_hindenesritenute) AS cu_hindenesritenute," & _
            " SUM(cu_haltreindennsomme) AS cu_haltreindennsomme," & _
            " SUM(cu_haltreindennritenute) AS cu_haltreindennritenute" & _
            " FROM curighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
            " AND cu_idelab = " & lIDElab & _
            " GROUP BY codditt, cu_idelab, cu_dprogr HAVING COUNT(cu_riga) > 1"
            ' The query returns only progressives with more than one row. Each result row holds
            ' the lowest cu_riga and the sum of every amount column across the group. For example,
            ' rows 1 and 3 with cu_htotlordo of 100 and 50 give cu_riga 1 and cu_htotlordo 150.
            dttAnagra = OpenRecordset(strSQL)
            If dttAnagra.Rows.Count > 0 Then
                ' The loop does nothing when no progressive has duplicates.
                For lngAnnoCorrente = 0 To dttAnagra.Rows.Count - 1
                    ' rwPrimaRiga holds the group's aggregates, not a real curighe row. Only its
                    ' cu_idelab, cu_dprogr and cu_riga values identify a table row.
                    Dim rwPrimaRiga As DataRow = dttAnagra.Rows(lngAnnoCorrente)
                    'Update:
                    'cu_htotlordo cu_hnonsogg cu_haltrinonsogg cu_himpon cu_hritacc
                    'cu_hritimp cu_hritsosp cu_haddregacc cu_haddregimp cu_haddregsosp
                    'cu_haddcomacc cu_haddcomimp cu_haddcomsosp cu_himponprec cu_hprritenutdit
                    'cu_hprritenutper cu_hsperimb cu_hritrimb cu_himpaltricontrib cu_hcontribdovuti
                    'cu_hcontribversati cu_hsommefallimento cu_hsommecuratore 
                    'cu_himponibaltrisogg  cu_hritaccaltrisogg cu_hritimpaltrisogg 
                    'cu_hritsospaltrisogg cu_haddregaccaltri cu_haddregimpaltri 
                    'cu_haddregsospaltri cu_haddcomaccaltri cu_haddcomimpaltri 
                    'cu_haddcomsospaltri cu_hsommeerogate1 cu_hritenuteoperate1 
                    'cu_hsommeerogate2 cu_hritenuteoperate2 cu_hsommecorrespr 
                    'cu_hritenoperespr cu_hindensommecorr cu_hindenritenutop 
                    'cu_hindenessomme cu_hindenesritenute cu_haltreindennsomme 
                    'cu_haltreindennritenute
                    'somma solo sulla riga che rimane
                    strSQL = "UPDATE curighe" & _
                    " SET cu_htotlordo = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_htotlordo"))) & _
                    ", cu_hnonsogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hnonsogg"))) & _
                    ", cu_haltrinonsogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haltrinonsogg"))) & _
                    ", cu_himpon = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_himpon"))) & _
                    ", cu_hritacc = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritacc"))) & _
                    ", cu_hritimp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritimp"))) & _
                    ", cu_hritsosp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritsosp"))) & _
                    ", cu_haddregacc =  " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregacc"))) & _
                    ", cu_haddregimp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregimp"))) & _
                    ", cu_haddregsosp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregsosp"))) & _
                    ", cu_haddcomacc = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomacc"))) & _
                    ", cu_haddcomimp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomimp"))) & _
                    ", cu_haddcomsosp = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomsosp"))) & _
                    ", cu_himponprec = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_himponprec"))) & _
                    ", cu_hritprec = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritprec"))) & _
                    ", cu_hprritenutdit = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hprritenutdit"))) & _
                    ", cu_hprritenutper = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hprritenutper"))) & _
                    ", cu_hsperimb = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsperimb"))) & _
                    ", cu_hritrimb = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritrimb"))) & _
                    ", cu_himpaltricontrib = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_himpaltricontrib"))) & _
                    ", cu_hcontribdovuti = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hcontribdovuti"))) & _
                    ", cu_hcontribversati = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hcontribversati"))) & _
                    ", cu_hsommefallimento = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsommefallimento"))) & _
                    ", cu_hsommecuratore = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsommecuratore"))) & _
                    ", cu_himponibaltrisogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_himponibaltrisogg"))) & _
                    ", cu_hritaccaltrisogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritaccaltrisogg"))) & _
                    ", cu_hritimpaltrisogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritimpaltrisogg"))) & _
                    ", cu_hritsospaltrisogg = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritsospaltrisogg"))) & _
                    ", cu_haddregaccaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregaccaltri"))) & _
                    ", cu_haddregimpaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregimpaltri"))) & _
                    ", cu_haddregsospaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddregsospaltri"))) & _
                    ", cu_haddcomaccaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomaccaltri"))) & _
                    ", cu_haddcomimpaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomimpaltri"))) & _
                    ", cu_haddcomsospaltri = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haddcomsospaltri"))) & _
                    ", cu_hsommeerogate1 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsommeerogate1"))) & _
                    ", cu_hritenuteoperate1 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritenuteoperate1"))) & _
                    ", cu_hsommeerogate2 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsommeerogate2"))) & _
                    ", cu_hritenuteoperate2 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritenuteoperate2"))) & _
                    ", cu_hsommecorrespr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hsommecorrespr"))) & _
                    ", cu_hritenoperespr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hritenoperespr"))) & _
                    ", cu_hindensommecorr = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hindensommecorr"))) & _
                    ", cu_hindenritenutop = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hindenritenutop"))) & _
                    ", cu_hindenessomme = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hindenessomme"))) & _
                    ", cu_hindenesritenute = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_hindenesritenute"))) & _
                    ", cu_haltreindennsomme = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haltreindennsomme"))) & _
                    ", cu_haltreindennritenute = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rwPrimaRiga.Item("cu_haltreindennritenute"))) & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cu_idelab = " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_idelab")) & _
                    " AND cu_dprogr = " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_dprogr")) & _
                    " AND cu_riga = " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_riga"))
                    ' The lowest row is set to the group total, not increased by it, because the
                    ' SUM already includes that row's own amounts. Its non-amount columns, as
                    ' rewritten above, are kept unchanged.
                    Execute(strSQL)
                    ' All rows of the progressive above the kept one are removed. Any non-amount
                    ' values they held are lost, and only their amounts survive, inside the
                    ' totals.
                    strSQL = "DELETE FROM curighe" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cu_idelab = " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_idelab")) & _
                    " AND cu_dprogr = " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_dprogr")) & _
                    " AND cu_riga > " & CLN__STD.NTSCInt(rwPrimaRiga.Item("cu_riga"))
                    Execute(strSQL)

                    rwPrimaRiga = Nothing
                Next
            End If
            ' The grouped result is released once every progressive has been merged.
            dttAnagra.Clear()
            dttAnagra.Dispose()

            ' True is returned only after both phases complete without an exception.
            Return True
        Catch ex As Exception
            ' The error is reported together with strSQL, which holds the statement last built,
            ' typically the one that failed.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            ' The table is cleared again here so that it is also released when an exception is
            ' thrown partway through.
            dttAnagra.Clear()
            dttAnagra.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the cu_dprogr of one row in the company and elaboration whose amounts are all zero.
    ''' It returns 0 when no such row exists, so callers read 0 as "none found".
    ''' </summary>
    Public Overridable Function RigheConImportiAZero(ByVal strDitta As String, ByVal lIdelab As Integer) As Integer
        Dim dtT As New DataTable
        Dim strSQL As String = ""
        Try
            ' Only rows with cu_bannull = 'N' are considered. Every amount column summed by the
            ' merge in AggiornaDataiDaANAGRA must equal 0. A column holding NULL does not satisfy
            ' "= 0" in SQL, so such a row is not returned. There is no ORDER BY, so when several
            ' rows qualify, which one TOP 1 returns is not fixed.
            strSQL = "SELECT TOP 1 cu_dprogr FROM curighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND cu_idelab = " & lIdelab & _
            " AND cu_bannull = 'N'" & _
            " AND cu_htotlordo = 0" & _
            " AND cu_hnonsogg = 0" & _
            " AND cu_haltrinonsogg = 0" & _
            " AND cu_himpon = 0" & _
            " AND cu_hritacc = 0" & _
            " AND cu_hritimp = 0" & _
            " AND cu_hritsosp = 0" & _
            " AND cu_haddregacc = 0" & _
            " AND cu_haddregimp = 0" & _
            " AND cu_haddregsosp = 0" & _
            " AND cu_haddcomacc = 0" & _
            " AND cu_haddcomimp = 0" & _
            " AND cu_haddcomsosp = 0" & _
            " AND cu_himponprec = 0" & _
            " AND cu_hritprec = 0" & _
            " AND cu_hprritenutdit = 0" & _
            " AND cu_hprritenutper = 0" & _
            " AND cu_hsperimb = 0" & _
            " AND cu_hritrimb = 0" & _
            " AND cu_himpaltricontrib = 0" & _
            " AND cu_hcontribdovuti = 0" & _
            " AND cu_hcontribversati = 0" & _
            " AND cu_hsommefallimento = 0" & _
            " AND cu_hsommecuratore = 0" & _
            " AND cu_himponibaltrisogg = 0" & _
            " AND cu_hritaccaltrisogg = 0" & _
            " AND cu_hritimpaltrisogg = 0" & _
            " AND cu_hritsospaltrisogg = 0" & _
            " AND cu_haddregaccaltri = 0" & _
            " AND cu_haddregimpaltri = 0" & _
            " AND cu_haddregsospaltri = 0" & _
            " AND cu_haddcomaccaltri = 0" & _
            " AND cu_haddcomimpaltri = 0" & _
            " AND cu_haddcomsospaltri = 0" & _
            " AND cu_hsommeerogate1 = 0" & _
            " AND cu_hritenuteoperate1 = 0" & _
            " AND cu_hsommeerogate2 = 0" & _
            " AND cu_hritenuteoperate2 = 0" & _
            " AND cu_hsommecorrespr = 0" & _
            " AND cu_hritenoperespr = 0" & _
            " AND cu_hindensommecorr = 0" & _
            " AND cu_hindenritenutop = 0" & _
            " AND cu_hindenessomme = 0" & _
            " AND cu_hindenesritenute = 0" & _
            " AND cu_haltreindennsomme = 0" & _
            " AND cu_haltreindennritenute = 0"
            dtT = OpenRecordset(strSQL)

            ' A single matching row is enough, because the caller gets one progressive rather than
            ' a count.
            If dtT.Rows.Count > 0 Then
                Return CLN__STD.NTSCInt(dtT.Rows(0).Item("cu_dprogr"))
            Else
                Return 0
            End If
        Catch ex As Exception
            ' As in AggiornaDataiDaANAGRA, the error carries the query text.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            ' The finally block releases the result table on both the return path and the error
            ' path.
            dtT.Clear()
            dtT.Dispose()
        End Try
    End Function


End Class
