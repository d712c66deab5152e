' Data-access methods for picking lists that build SQL text from their arguments and run it
' through the base class's OpenRecordset and Execute helpers. Any failure is rethrown as an
' NTSException built by GestError with the statement being run. The location searches return, for
' one article, lot and phase in a warehouse, the picking locations whose stock minus quantities
' already reserved by other documents stays above zero, ordered by au_indrot and then au_percorso.
' SostituisciMovPic rewrites one pick's movpic and mpallet rows inside a single transaction on its
' own connection. The remaining methods each run one or two independent statements on the default
' connection.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Math

Partial Public Class CLDRMPICK
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns in dttUbicaz the unblocked picking locations (au_tipo 'P', au_bloccata 'N') of
    ''' warehouse lMaga holding strArt with lot lLotto and phase lFase, with lp_esist replaced by
    ''' net stock. The four document key arguments name the document being picked, so its own movpic
    ''' reservations are not subtracted. Example: stored stock 10, with 3 checked on another open
    ''' document and 2 on flagged movprb lines, gives lp_esist 5, and the location is returned.
    ''' </summary>
    Public Overridable Function AssociaUbicazioneMigliore(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strArt As String, ByVal lLotto As Integer, ByVal lFase As Integer, ByRef dttUbicaz As DataTable, strTipoRk As String, lAnno As Integer, strSerie As String, lNum As Integer) As Boolean
        Const cNomeFunzione As String = "AssociaUbicazioneMigliore"
        ' Initialised before the Try so the Catch can pass it to GestError even when the failure
        ' comes before the SQL is built.
        Dim strConnection As String = ""

        Dim args As ArrayList, objCustom As Object
        Dim oMyObALT As Object()

        Try
            objCustom = Nothing
            ' A custom implementation receives the arguments in this order; dttUbicaz sits at
            ' index 5, which is why the table is read back from args(5).
            oMyObALT = New Object() {strDitta, lMaga, strArt, lLotto, lFase, dttUbicaz, strTipoRk, lAnno, strSerie, lNum}
            args = New ArrayList(oMyObALT)
            ' When the custom class handles the call, its table is copied back to the ByRef
            ' parameter and CBool(objCustom) becomes the result, and the standard query is
            ' skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, objCustom) Then
                dttUbicaz = args(5)
                Return CBool(objCustom)
            End If

            ' Net stock is lp_esist minus two sums. The first is mp_quantriscr of movpic rows at
            ' the same location on open documents (tm_flevas 'N') of this warehouse whose
            ' tm_vistato is not 'S'. The second is mm_quant of movprb rows flagged mm_nprflevas
            ' 'C' on open documents with tm_vistato 'S'. The OR clause drops a movpic row only
            ' when all four of its document keys equal the current document's. ISNULL turns an
            ' empty sum into 0, so a location with no reservations keeps its full stock.
            strConnection = "SELECT lp_ubicaz, lp_esist, au_percorso FROM ( " & _
                                "SELECT lp_ubicaz, lp_esist - ISNULL((SELECT SUM(mp_quantriscr) FROM movpic " & _
                                        " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie " & _
                                                        " AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt " & _
                                        " WHERE movpic.codditt = " & CStrSQL(strDitta) & _
                                            " AND mp_codart = lp_codart " & _
                                             " AND mp_fase = lp_fase " & _
                                             " AND mp_lotto = lp_lotto " & _
                                             " AND tm_flevas = 'N' " & _
                                             " AND tm_vistato <> 'S' " & _
                                             " AND tm_magaz = " & lMaga & _
                                            " AND mp_ubicaz = lp_ubicaz " & _
                                             " AND (mp_mxtipork	<> " & CStrSQL(strTipoRk) & _
                                           " OR mp_mxanno <> " & lAnno & _
                                           " OR mp_mxserie <> " & CStrSQL(strSerie) & _
                                           " OR mp_mxnumdoc <> " & lNum & ")), 0) " & _
                            " - ISNULL((SELECT SUM(mm_quant) " & _
                                      " FROM movprb " & _
                                      " LEFT JOIN testprb ON tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie  AND tm_numdoc = mm_numdoc " & _
                                       "	AND testprb.codditt = movprb.codditt " & _
                                        " WHERE movprb.codditt = " & CStrSQL(strDitta) & _
                                      " AND mm_codart = lp_codart " & _
                                      " AND mm_fase = lp_fase " & _
                                      " AND mm_lotto = lp_lotto " & _
                                      " AND mm_magaz = " & lMaga & _
                                     " AND mm_ubicaz = lp_ubicaz " & _
                                       " AND mm_nprflevas = 'C' " & _
                                      " AND tm_vistato = 'S' " & _
                                      " AND tm_flevas = 'N'),0) AS lp_esist,  au_percorso, au_indrot " & _
                                " FROM lotcpro  INNER JOIN anaubic ON lotcpro.codditt = anaubic.codditt AND lp_ubicaz = au_ubicaz AND lp_magaz = au_magaz " & _
                               " WHERE lotcpro.codditt = " & CStrSQL(strDitta) & _
                                 " AND lp_magaz = " & lMaga & _
                                 " AND lp_codart = " & CStrSQL(strArt) & _
                                 " AND lp_lotto = " & lLotto & _
                                 " AND lp_fase = " & lFase & _
                                 " AND au_tipo = 'P' " & _
                                 " AND au_bloccata = 'N' " & _
                                 " AND lp_esist > 0 " & _
                            ") AS tmp " & _
                             " WHERE lp_esist > 0  " & _
                             " ORDER BY au_indrot, au_percorso"

            ' The table holds lp_ubicaz, lp_esist and au_percorso, in au_indrot then au_percorso
            ' order. An empty table means no location has net stock left.
            dttUbicaz = OpenRecordset(strConnection)

            Return True

        Catch Err As Exception
            ' Every error, including SQL failures, leaves through here as an NTSException carrying
            ' the statement text.
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''per pickinglistequant 08/06/2009
    Public Overridable Function AssociaUbicazioneMiglioreTCO(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strArt As String, ByVal lLotto As Integer, ByVal lFase As Integer, ByVal strNTaglia As String, ByVal strTaglia As String, ByRef dttUbicaz As DataTable) As Boolean
        Const cNomeFunzione As String = "AssociaUbicazioneMiglioreTCO"
        Dim strConnection As String = String.Empty

        Try
            ' Passes an empty type and series and a zero year and number. As a result, the
            ' exclusion clause drops only movpic rows whose document keys all equal those values.
            Return AssociaUbicazioneMiglioreTCO(strDitta, lMaga, strArt, lLotto, lFase, strNTaglia, strTaglia, dttUbicaz, "", 0, "", 0)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try
    End Function

    ''overload procedure for pickinglistequant 08/06/2009
    Public Overridable Function AssociaUbicazioneMiglioreTCO(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strArt As String, ByVal lLotto As Integer, ByVal lFase As Integer, ByVal strNTaglia As String, ByVal strTaglia As String, ByRef dttUbicaz As DataTable, ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
        Const cNomeFunzione As String = "AssociaUbicazioneMiglioreTCO"
        Dim strConnection As String = String.Empty
        Dim args As ArrayList, objCustom As Object
        Dim oMyObALT As Object()

        Try
            objCustom = Nothing
            ' Here dttUbicaz is at index 7, matching the args(7) read-back below.
            oMyObALT = New Object() {strDitta, lMaga, strArt, lLotto, lFase, strNTaglia, strTaglia, dttUbicaz, strTipoRk, lAnno, strSerie, lNum}
            args = New ArrayList(oMyObALT)
            ' Same custom-hook contract as the non-size search. A handled call returns
            ' CBool(objCustom) with the table taken from args(7), and the query is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), args, objCustom) Then
                dttUbicaz = args(7)
                Return CBool(objCustom)
            End If

            'il suffisso della colonna della taglia ammette solo lettere e cifre
            Dim strColTaglia As String = New String(If(strNTaglia, "").Where(Function(ch) Char.IsLetterOrDigit(ch)).ToArray())

            ' Stock is read from the size column named by the suffix, e.g. a suffix of 3 reads
            ' apt_esist3. Reserved quantities are matched on size and skip the tm_vistato check.
            ' Only the outer filter on net stock applies, so a location is kept only when stock
            ' remains after reserved quantities are subtracted.
            strConnection = "SELECT * FROM (SELECT apt_ubicaz AS lp_ubicaz, apt_esist" & strColTaglia & "  " & _
                       " - ISNULL((SELECT SUM(mp_quantriscr) FROM movpic  " & _
                         " LEFT JOIN testprb ON mp_mxtipork = tm_tipork AND mp_mxanno = tm_anno AND mp_mxserie = tm_serie  " & _
                         " AND mp_mxnumdoc = tm_numdoc AND testprb.codditt = movpic.codditt  " & _
                         " WHERE movpic.codditt = " & CStrSQL(strDitta) & _
                         " AND mp_codart = " & CStrSQL(strArt) & _
                         " AND mp_fase = " & lFase & _
                         " AND mp_lotto = " & lLotto & _
                         " AND mp_tctaglia = " & CStrSQL(strTaglia) & _
                        " AND tm_flevas = 'N'  AND tm_magaz = " & lMaga & _
                        " AND mp_ubicaz = apt_ubicaz  AND (mp_mxtipork	<> " & CStrSQL(strTipoRk) & _
                        "      OR mp_mxanno <> " & lAnno & _
                        "      OR mp_mxserie	<> " & CStrSQL(strSerie) & _
                        "      OR mp_mxnumdoc <> " & lNum & _
                         "      )),0) AS lp_esist, " & _
                         " au_percorso, au_indrot FROM lotcprotc " & _
                         " INNER JOIN anaubic ON lotcprotc.codditt = anaubic.codditt AND apt_ubicaz = au_ubicaz AND apt_magaz = au_magaz " & _
                         " WHERE lotcprotc.codditt = " & CStrSQL(strDitta) & _
                         " AND apt_magaz = " & lMaga & _
                         " AND apt_codart = " & CStrSQL(strArt) & _
                         " AND apt_lotto = " & lLotto & _
                         " AND apt_fase = " & lFase & _
                         " AND au_tipo = 'P' " & _
                         " AND au_bloccata = 'N') AS tmp  " & _
                         "WHERE lp_esist > 0  " & _
                         " ORDER BY au_indrot, au_percorso"

            ' The size table's columns are aliased to lp_ubicaz and lp_esist, so both searches
            ' return the same column names; SELECT * also brings au_percorso and au_indrot. Unlike
            ' the non-size search, no movprb quantities are subtracted here. If strNTaglia has no
            ' letters or digits, the suffix is empty and the column read is apt_esist.
            dttUbicaz = OpenRecordset(strConnection)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Replaces the stored movpic rows of one pick with the rows in dsPick's MOVPIC table and
    ''' rebuilds the matching mpallet rows. strWhere is a one-letter code that narrows which
    ''' existing movpic rows are deleted. strUdC narrows both deletes to one pallet plus
    ''' zero-quantity rows. Returns True on success; on error everything is rolled back.
    ''' </summary>
    Public Overridable Function SostituisciMovPic(ByVal strDitta As String, ByVal strUdC As String, ByVal strWhere As String, ByVal dsPick As DataSet) As Boolean
        Const cNomeFunzione As String = "SostituisciMovPic"
        Dim strConnection As String = ""
        Dim dtb As DataTable
        Dim arrRows As DataRow(), drCurr As DataRow
        Dim i As Integer
        Dim cnn As DbConnection = Nothing

        Try
            'nuova connessione
            cnn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ' Every Execute below passes cnn, so all deletes and inserts belong to this one
            ' transaction and succeed or roll back together.
            ApriTrans(cnn)

            ' Each code restricts the movpic delete. "N" deletes rows not fully checked (mp_quant
            ' > mp_quantriscr), "S" fully checked ones, "R" rows with nothing checked and "M" rows
            ' with something checked. Any other value, including empty, adds no filter. Example:
            ' with "M", a row with mp_quant 5 and mp_quantriscr 0 is not deleted.
            Select Case strWhere
                Case "N"
                    strWhere = " AND mp_quant > mp_quantriscr"
                Case "S"
                    strWhere = " AND mp_quant <= mp_quantriscr"
                Case "R"
                    strWhere = " AND mp_quantriscr = 0"
                Case "M"
                    strWhere = " AND mp_quantriscr > 0"
                Case Else
                    strWhere = ""
            End Select


            ' If dsPick has no MOVPIC table, dtb is Nothing and the next line throws, which the
            ' Catch turns into a rollback.
            dtb = dsPick.Tables("MOVPIC")
            ' With no rows nothing is deleted and the loop below does nothing, so the transaction
            ' closes without changes.
            If dtb.Rows.Count > 0 Then
                ' This delete is not limited to the pick: it removes every mpallet row of the
                ' company with mp_quant 0, as well as every row of pallet strUdC.
                strConnection = "DELETE FROM mpallet " & _
                                  "WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND (mp_idpall = " & CStrSQL(strUdC) & " OR mp_quant = 0)"
                Execute(strConnection, , cnn)

                ' The pick id comes from the first row only, so every row in MOVPIC is expected to
                ' carry the same mp_idpick.
                strConnection = "DELETE FROM movpic " & _
                                "WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND mp_idpick = " & NTSCInt(dtb.Rows(0)("mp_idpick"))
                ' Without a pallet, every movpic row of the pick that passes the strWhere filter
                ' is deleted. With a pallet, only that pallet's rows and rows with nothing checked
                ' are deleted.
                If strUdC <> "" Then
                    strConnection = strConnection & " AND (mp_idpall = " & CStrSQL(strUdC) & " OR mp_quantriscr = 0)"
                End If
                strConnection = strConnection & strWhere
                Execute(strConnection, , cnn)

            End If

            ' Every in-memory row is re-inserted into movpic and mirrored into mpallet, whichever
            ' rows the filters above left in the database.
            For Each drCurr In dtb.Rows
                'riordinamento delle righe dell'udc
                arrRows = dtb.Select("mp_idpall = " & CStrSQL(drCurr("mp_idpall")) & _
                                        " AND mp_rigapall = " & NTSCInt(drCurr("mp_rigapall")))

                'se il pallet si apre in piu' righe riordina le righe
                If arrRows.Length > 1 Then
                    ' Every duplicate after the first match gets MAX(mp_rigapall)+1 of its pallet.
                    ' Each value is assigned before the next Compute, so two duplicates receive
                    ' consecutive numbers instead of the same one. Example: pallet rows numbered
                    ' 1, 1, 2 become 1, 3, 2.
                    For i = 1 To arrRows.Length - 1
                        dtb.AcceptChanges()
                        'aggiorna la riga sul pallet
                        arrRows(i).Item("mp_rigapall") = dtb.Compute("MAX(mp_rigapall) + 1", _
                                                                    "mp_idpall = " & CStrSQL(CType(arrRows(i), System.Data.DataRow).Item("mp_idpall")))
                    Next
                    dtb.AcceptChanges()

                End If

                ' The column list and values are generated from the MOVPIC table's columns and the
                ' current row, so that table's columns must be accepted by movpic.
                strConnection = "INSERT INTO movpic " & Me.GetQueryInsertField(dsPick.Tables("MOVPIC"), "mp_", "") & " VALUES " & Me.GetQueryInsertValue(dsPick.Tables("MOVPIC"), drCurr, "mp_", "")
                Execute(strConnection, , cnn)


                ' The mpallet row records checked amounts, not planned ones: mp_quantriscr becomes
                ' mp_quant and mp_colliriscr becomes mp_colli. The possibly renumbered mp_rigapall
                ' becomes mp_riga, and mp_datins is the current time. A blank mp_matric is stored
                ' as a single space.
                With drCurr
                    'quantita' e colli riscontrati convertiti con NTSCDec
                    strConnection = "INSERT INTO mpallet (codditt, mp_codart, mp_datins, mp_fase, mp_quant, mp_unmis, mp_colli, mp_barcode, " & _
                                          " mp_lotto, mp_matric, mp_commeca, mp_tctaglia, " & _
                                          " mp_tcindtagl, mp_codalflot, mp_datscadlot, mp_idpall, " & _
                                          " mp_riga, " & _
                                          " mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga)" & _
                                         " VALUES " & _
                                         " (" & CStrSQL(.Item("codditt")) & ", " & _
                                            CStrSQL(.Item("mp_codart")) & ", " & _
                                            CDataSQL(Now) & ", " & _
                                            NTSCInt(.Item("mp_fase")) & ", " & _
                                            CDblSQL(NTSCDec(.Item("mp_quantriscr"))) & ", " & _
                                            CStrSQL(.Item("mp_unmis")) & ", " & _
                                           CDblSQL(NTSCDec(.Item("mp_colliriscr"))) & ", " & _
                                            CStrSQL(.Item("mp_barcode")) & ", " & _
                                            NTSCInt(.Item("mp_lotto")) & ", " & _
                                            CStrSQL(IIf(NTSCStr(.Item("mp_matric")).Trim = "", " ", .Item("mp_matric"))) & ", " & _
                                            NTSCInt(.Item("mp_commeca")) & ", " & _
                                            CStrSQL(.Item("mp_tctaglia")) & ", " & _
                                            NTSCInt(.Item("mp_tcindtagl")) & ", " & _
                                            CStrSQL(.Item("mp_codalflot")) & ", " & _
                                            CDataSQL(NTSCDate(.Item("mp_datscadlot"))) & ", " & _
                                            CStrSQL(.Item("mp_idpall")) & ", " & _
                                            NTSCInt(.Item("mp_rigapall")) & ", " & _
                                            CStrSQL(.Item("mp_mxtipork")) & ", " & _
                                            NTSCInt(.Item("mp_mxanno")) & ", " & _
                                            CStrSQL(.Item("mp_mxserie")) & ", " & _
                                            NTSCInt(.Item("mp_mxnumdoc")) & ", " & _
                                            NTSCInt(.Item("mp_mxriga")) & ")"
                End With
                'inserisce la riga
                Execute(strConnection, , cnn)

            Next

            dtb = Nothing

            ' The transaction is closed only after every row has been written, and the private
            ' connection is then released.
            ChiudiTrans()
            cnn.Close()

            Return True

        Catch Err As Exception
            ' An open transaction is undone, which reverts the deletes already run. The connection
            ' is closed before the error is rethrown.
            If IsInTrans Then AnnullaTrans()
            If cnn IsNot Nothing Then cnn.Close()
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Marks pallet header strUdC with tp_blocc 'S' on the default connection, outside any
    ''' transaction. An unknown pallet updates nothing and still returns True.
    ''' </summary>
    Public Overridable Function BloccaUdC(ByVal strDitta As String, ByVal strUdC As String) As Boolean
        Const cNomeFunzione As String = "BloccaUdC"
        Dim strConnection As String = ""

        Try

            strConnection = "UPDATE tpallet " & _
                             "SET tp_blocc = 'S' " & _
                             "WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND tp_idpall = " & CStrSQL(strUdC)
            Execute(strConnection)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads the testmag header identified by type, year, series and number into dttOut. The result
    ''' is True whether or not a row is found.
    ''' </summary>
    Public Overridable Function GetDocumentoGenerato(ByVal strDitta As String, ByVal strTipoDoc As String, lAnno As Integer, strSerie As String, lNum As Integer, ByRef dttOut As DataTable) As Boolean
        Const cNomeFunzione As String = "GetDocumentoGenerato"
        Dim strConnection As String = ""

        Try
            strConnection = "SELECT * FROM testmag " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND tm_tipork = " & CStrSQL(strTipoDoc) & _
                             " AND tm_anno = " & lAnno & _
                             " AND tm_serie = " & CStrSQL(strSerie) & _
                             " AND tm_numdoc = " & lNum
            dttOut = OpenRecordset(strConnection)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function CheckRigheRiscontrate(ByVal strDitta As String, ByVal lIdPick As Integer) As Boolean
        Const cNomeFunzione As String = "CheckRigheRiscontrate"
        Dim strConnection As String = ""

        Try
            ' All matching rows are fetched only to count them. The result is True when the pick
            ' has at least one movpic row with a checked quantity above zero.
            strConnection = "SELECT * FROM movpic " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND mp_idpick = " & lIdPick & _
                             " AND mp_quantriscr > 0 "

            If OpenRecordset(strConnection).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''serve per il cambio di riga del documento quando si nuova riga durate evasione giacenza
    Public Overridable Function AllineaRigheConDocumento(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal lRigaPick As Integer, ByVal lRiga As Integer, ByVal lNuovo As Integer) As Boolean
        Const cNomeFunzione As String = "AllineaRigheConDocumento"
        Dim strConnection As String = ""

        Try

            ' Sets the document row reference mp_mxriga to lNuovo, first on the movpic rows of one
            ' pick line, then on the mpallet rows tied to them by pallet id and pallet row
            ' (movpic.mp_rigapall = mpallet.mp_riga).
            strConnection = "UPDATE movpic SET mp_mxriga = " & lNuovo & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND mp_idpick = " & lIdPick & _
                            " AND mp_rigapick = " & lRigaPick & _
                            " AND mp_riga = " & lRiga
            Execute(strConnection)

            ' The join selects movpic by mp_riga, which the first update leaves unchanged, so the
            ' same rows are matched after it. The two statements are separate Execute calls, and
            ' no transaction is opened here.
            strConnection = " UPDATE mpallet SET mp_mxriga = " & lNuovo & _
                            " FROM mpallet " & _
                            " INNER JOIN movpic ON movpic.codditt = mpallet.codditt AND movpic.mp_idpall = mpallet.mp_idpall AND movpic.mp_rigapall = mpallet.mp_riga " & _
                             "  WHERE movpic.codditt = " & CStrSQL(strDitta) & _
                             " AND movpic.mp_idpick = " & lIdPick & _
                             " AND mp_rigapick = " & lRigaPick & _
                             " AND movpic.mp_riga = " & lRiga

            Execute(strConnection)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function CancellaRighePalletA0(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal lRigaPick As Integer) As Boolean
        Const cNomeFunzione As String = "CancellaRighePalletA0"
        Dim strConnection As String = ""

        Try

            ' Only mpallet rows with mp_quant 0 are deleted, on every pallet referenced by movpic
            ' rows of this pick line. Example: a pallet with rows of quantity 4 and 0 loses only
            ' the second row.
            strConnection = "DELETE FROM mpallet " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND mp_idpall IN (SELECT mp_idpall FROM movpic " & _
                                   " WHERE codditt = " & CStrSQL(strDitta) & _
                                   "  AND mp_idpick = " & lIdPick & _
                                  "   AND mp_rigapick = " & lRigaPick & _
                                   ") AND mp_quant = 0 "

            Execute(strConnection)

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

    ''annulla il picking sul documento
    Public Overridable Function AnnullaPicking(ByVal dtrEstremi As DataRow) As Boolean
        Const cNomeFunzione As String = "AnnullaPicking"
        Dim strConnection As String = ""

        'ripulisce le aree
        Try
            With dtrEstremi
                ' Resets the testprb header named by the five key columns of dtrEstremi:
                ' tm_vistato goes back to 'N', tm_idpick to 0 and tm_ultagg to the current date
                ' and time. With tm_vistato no longer 'S', the location search again subtracts
                ' this document's movpic checked quantities and stops counting its movprb lines. A
                ' missing key column throws inside the Try. The movpic rows themselves are left
                ' untouched.
                strConnection = "UPDATE testprb SET tm_vistato = 'N', tm_idpick = 0, tm_ultagg = " & CDataOraSQL(Now()) & " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                "   AND tm_tipork = " & CStrSQL(.Item("tm_tipork")) & _
                                "   AND tm_anno = " & NTSCInt(.Item("tm_anno")) & _
                                "   AND tm_serie = " & CStrSQL(.Item("tm_serie")) & _
                                "   AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                Execute(strConnection)
            End With

            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strConnection, oApp.InfoError))
        End Try

    End Function

End Class
