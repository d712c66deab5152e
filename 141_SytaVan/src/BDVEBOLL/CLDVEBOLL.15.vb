' Rolls back what a warehouse document did to the serial-number registry (nnmatrics, plus anaext),
' running every query on the caller's connection. It reads the document header's tm_tipobf and
' tm_conto, then checks the company setting that says which tm_tipobf values use serial loading
' and unloading; for any other tm_tipobf it returns True and changes nothing. For each serial
' moved by the document's lines through a load or unload causale, it either resets the registry
' fields or deletes the serial from nnmatrics and anaext. The choice depends on whether the serial
' is still assigned, has been moved by other documents, or is still in the in-memory MOVMATR/CORPO
' tables of the document being saved. When the document is being deleted and counts as a customer
' return, it then reassigns untouched serials to the document's account and destination.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Math
Imports SytaVan.CLE__APP
Imports SytaVan.ClassPrinterManagerDOC
Imports System.Security
Imports System.Runtime.InteropServices

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ''' <summary>
    ''' strDitta, strTipork, nAnno, strSerie and lNumdoc are the key used in every query. bDelete
    ''' selects between the deletion path and the save path; ds is read only on the save path, for
    ''' its MOVMATR and CORPO tables. dtDoc is the lower bound on rl_dtrilascio and km_aammgg for
    ''' the rows changed.
    ''' </summary>
    Public Overridable Function SalvaDocumentoStornaAnagraficaMatricole(strDitta As String, strTipork As String, nAnno As Integer, strSerie As String, lNumdoc As Integer, bDelete As Boolean,
                                              ByRef ds As DataSet, ByRef dbConn As DbConnection, dtDoc As Date) As Boolean
        Dim sSQL As String = ""
        Dim sSelect As String = ""
        Dim bAggiornaMatricola As Boolean = False
        Dim dt As New DataTable
        ' Stays Nothing when bDelete is True; it is only indexed in the branches that run when
        ' bDelete is False.
        Dim rowsDelete() As DataRow = Nothing
        Dim rowsUpd() As DataRow = Nothing
        Dim bTrovato As Boolean = False
        Dim bAggiorna As Boolean = False
        Dim i As Integer = 0
        Dim nTipoBf As Integer = 0
        ' Account from the document header; only the unload-side update uses it, to accept
        ' registry rows still tied to that account.
        Dim nConto As Integer = 0
        Dim nRipristinaGG As Integer = 0

        Try


            'MCJ60 - se documento di tipo ordine di acquisto/vendita o evasore ordini non proseguo con lo storno
            If strTipork = "W" OrElse strTipork = ")" Then
                Return True
            End If
            sSQL = "SELECT tm_tipobf, tm_conto FROM testmag WHERE codditt = " & CStrSQL(strDitta) & _
                " AND tm_tipork = " & CStrSQL(strTipork) & _
                " AND tm_anno = " & nAnno & _
                " AND tm_serie = " & CStrSQL(strSerie) & _
                " AND tm_numdoc = " & lNumdoc
            dt = OpenRecordset(sSQL, , dbConn)

            ' If the header row is missing, Rows(0) throws and control goes to the Catch block.
            nTipoBf = NTSCInt(dt.Rows(0)("tm_tipobf"))
            nConto = NTSCInt(dt.Rows(0)("tm_conto"))

            dt.Clear()
            dt.Dispose()
            ' Returns a row only when the company setting has serial loading/unloading enabled
            ' ('S'); with no row, bAggiornaMatricola stays False and the method exits below.
            sSQL = "SELECT tb_agganmatr, tb_agganmatrtpbf FROM tabpecs WHERE codditt = " & CStrSQL(strDitta) & _
               " AND tb_codpecs = 1 AND tb_agganmatr = 'S'"

            dt = OpenRecordset(sSQL, , dbConn)

            'dt pieno se nell'impostazione ditta pecs c'è 'Carico e scarico matricole nel documento'=S,
            'questo perchè nnmatrics può essere usata senza salvare lo storico delle matricole nella tabella movmatr
            'per alcuni codici articolo.
            If dt.Rows.Count > 0 Then
                'Se il campo tb_agganmatrtpbf è vuoto significa che 'Car. scarico applicato ai seguenti tipi bolla'=tutti
                If NTSCStr(dt.Rows(0)("tb_agganmatrtpbf")).Trim = "" Then
                    bAggiornaMatricola = True
                Else
                    ' The setting is a ';'-separated list of tm_tipobf codes; for example, "1;3;5"
                    ' with nTipoBf = 3 matches at index 1 and enables the rollback.
                    Dim vTipoBf() As String = NTSCStr(dt.Rows(0)("tb_agganmatrtpbf")).Trim.Split(";"c)

                    For i = 0 To vTipoBf.Length - 1
                        If NTSCInt(vTipoBf(i)) = nTipoBf Then
                            bAggiornaMatricola = True
                            Exit For
                        End If
                    Next
                End If
            End If

            dt.Clear()
            dt.Dispose()

            'Proseguo con lo storno solo se 'Car. scarico applicato ai seguenti tipi bolla' del documento rientra
            'nelle casistiche definite nell'impostazione ditta pecs oppure se l'impostazione è vuota.
            If Not bAggiornaMatricola Then
                Return True
            End If

            'Recupero dal db le matricole aggiornate nella tabella tampoi che non sono state movimentate nei documenti successivi
            'in quanto saranno da stornare.
            If Not bDelete Then rowsDelete = ds.Tables("MOVMATR").Select

            ' Produces one row per serial on the document's lines whose causale has at least one
            ' of the four load/unload flags set, joined to the registry by serial and article. A
            ' causale that has both a load flag and an unload flag sends the row through both
            ' branches below.
            sSQL = "SELECT nnmatrics.*, tb_carfor, tb_scacli, tb_carvar, tb_scavar " & _
                  " FROM ((keymag INNER JOIN movmatr ON keymag.codditt = movmatr.codditt AND " & _
                  " keymag.km_tipork = movmatr.mma_tipork AND keymag.km_anno = movmatr.mma_anno AND " & _
                  " keymag.km_serie = movmatr.mma_serie AND keymag.km_numdoc = movmatr.mma_numdoc AND " & _
                  " keymag.km_riga = movmatr.mma_riga) " & _
                  " INNER JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum) " & _
                  " INNER JOIN nnmatrics ON movmatr.codditt = nnmatrics.codditt AND " & _
                  " movmatr.mma_matric = nnmatrics.rl_matric AND " & _
                  " keymag.km_codart = nnmatrics.rl_codart  WHERE keymag.codditt = " & CStrSQL(strDitta) & _
                  " AND km_tipork = " & CStrSQL(strTipork) & _
                  " AND km_anno = " & nAnno & _
                  " AND km_serie = " & CStrSQL(strSerie) & _
                  " AND km_numdoc = " & lNumdoc & " AND (tb_carfor = 1 OR tb_scacli = 1 or tb_carvar = 1 or tb_scavar = 1)"

            dt = OpenRecordset(sSQL, , dbConn)



            ' rwTampoi holds the values read before any statement in this loop runs, so changes
            ' made for a serial earlier in the loop are not visible in later checks.
            For Each rwTampoi As DataRow In dt.Rows
                bTrovato = False
                ' Defaults to keeping the serial, so it is updated; only the fall-through cases
                ' below can set it to False and cause a delete.
                bAggiorna = True
                ' Load side (tb_carfor or tb_carvar): the serial is kept if the registry still has
                ' an account, or if IsMatricolaMovimentata reports a movement in another document.
                If NTSCInt(rwTampoi("tb_carfor")) = 1 OrElse NTSCInt(rwTampoi("tb_carvar")) = 1 Then
                    If NTSCInt(rwTampoi("rl_conto")) <> 0 Then
                        bAggiorna = True
                    ElseIf IsMatricolaMovimentata(strDitta, strTipork, nAnno, strSerie, lNumdoc, rwTampoi) Then
                        bAggiorna = True
                    Else
                        If bDelete Then
                            bAggiorna = False
                        Else
                            ' Looks for the serial in the document being saved: a MOVMATR row with
                            ' the same serial whose mma_riga has a CORPO row with the same
                            ' article. For example, MOVMATR riga 2 serial "A1" plus CORPO riga 2
                            ' article "X" matches the registry pair A1/X, so the serial is updated
                            ' rather than deleted.
                            For i = 0 To rowsDelete.Length - 1
                                ' Matching CORPO rows by line number only; the first match
                                ' supplies the article.
                                rowsUpd = ds.Tables("CORPO").Select("ec_riga = " & rowsDelete(i)("mma_riga").ToString)
                                If rowsUpd.Length > 0 Then
                                    If NTSCStr(rowsDelete(i)("mma_matric")) = NTSCStr(rwTampoi("rl_matric")) And NTSCStr(rwTampoi("rl_codart")) = NTSCStr(rowsUpd(0)("ec_codart")) Then
                                        bTrovato = True
                                        Exit For
                                    End If
                                End If
                            Next
                            bAggiorna = bTrovato
                        End If
                    End If

                    ' Both the update and the delete are limited to registry rows released on or
                    ' after dtDoc, never released, or with no account; rows released earlier to an
                    ' account are left unchanged.
                    If bAggiorna Then
                        'Aggiorno la matricola a "resa" quindi scaricando la matricola su quella controparte
                        sSQL = "UPDATE nnmatrics " & _
                            "SET rl_dtacqf = null, rl_ultagg = " & CDataOraSQL(Now) & ", rl_opnome = " & CStrSQL(oApp.User.Nome) & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND rl_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND rl_matric = " & CStrSQL(rwTampoi("rl_matric")) & _
                            " AND (rl_dtrilascio >= " & CDataSQL(dtDoc) & _
                            " OR rl_dtrilascio IS NULL OR rl_conto = 0)"

                        Execute(sSQL, , dbConn)
                    Else
                        'Cancello la matricola dalla tabella NNMATRICS
                        sSQL = "DELETE FROM nnmatrics  WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND rl_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND rl_matric = " & CStrSQL(rwTampoi("rl_matric")) & _
                            " AND (rl_dtrilascio >= " & CDataSQL(dtDoc) & _
                             " OR rl_dtrilascio IS NULL OR rl_conto = 0)"
                        ' The anaext row for the serial is removed as well, but only the generic
                        ' one with zero account, destination and lead and type 'M'.
                        Execute(sSQL, , dbConn)

                        'Cancello la matricola dalla tabella ANAEXT
                        sSQL = "DELETE FROM anaext WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ax_conto = 0 AND ax_coddest = 0 AND ax_codlead = 0 AND ax_tipork = 'M'" & _
                            " AND ax_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND ax_matric = " & CStrSQL(rwTampoi("rl_matric"))

                        Execute(sSQL, , dbConn)
                    End If

                End If

                ' Unload side (tb_scacli or tb_scavar): the same decision, except that a recorded
                ' acquisition date (rl_dtacqf) keeps the serial instead of a nonzero account.
                If NTSCInt(rwTampoi("tb_scacli")) = 1 Or NTSCInt(rwTampoi("tb_scavar")) = 1 Then
                    If Not rwTampoi("rl_dtacqf").Equals(DBNull.Value) Then
                        bAggiorna = True
                    ElseIf IsMatricolaMovimentata(strDitta, strTipork, nAnno, strSerie, lNumdoc, rwTampoi) Then
                        bAggiorna = True
                    Else
                        If bDelete Then
                            bAggiorna = False
                        Else
                            ' Same search as on the load side; bTrovato is not reset between the
                            ' two sides.
                            For i = 0 To rowsDelete.Length - 1
                                rowsUpd = ds.Tables("CORPO").Select("ec_riga = " & rowsDelete(i)("mma_riga").ToString)
                                If rowsUpd.Length > 0 Then
                                    If NTSCStr(rowsDelete(i)("mma_matric")) = NTSCStr(rwTampoi("rl_matric")) And NTSCStr(rwTampoi("rl_codart")) = NTSCStr(rowsUpd(0)("ec_codart")) Then
                                        bTrovato = True
                                        Exit For
                                    End If
                                End If
                            Next
                            bAggiorna = bTrovato
                        End If
                    End If

                    ' This update resets account, destination, release date and sales-warranty
                    ' expiry. Unlike the other statements, it also accepts rows whose rl_conto
                    ' equals the header account nConto.
                    If bAggiorna Then
                        'Aggiorno la matricola a "esistente" annullando il numerofattura
                        sSQL = "UPDATE nnmatrics " & _
                            "SET rl_dtrilascio = null, rl_conto = 0,  rl_coddest = 0, " & _
                            " rl_ultagg = " & CDataOraSQL(Now) & ", rl_opnome = " & CStrSQL(oApp.User.Nome) & "," & _
                            " rl_dtscadgarven = NULL" & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND rl_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND rl_matric = " & CStrSQL(rwTampoi("rl_matric")) & _
                            " AND (rl_dtrilascio >= " & CDataSQL(dtDoc) & _
                            " OR rl_dtrilascio IS NULL OR rl_conto = " & nConto & ")"

                        Execute(sSQL, , dbConn)

                    Else
                        'Cancello la matricola dalla tabella NNMATRICS
                        sSQL = "DELETE FROM nnmatrics  WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND rl_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND rl_matric = " & CStrSQL(rwTampoi("rl_matric")) & _
                            " AND (rl_dtrilascio >= " & CDataSQL(dtDoc) & _
                            " OR rl_dtrilascio IS NULL OR rl_conto = 0)"
                        ' Same delete pair as on the load side, with the same rl_conto = 0 guard.
                        Execute(sSQL, , dbConn)

                        'Cancello la matricola dalla tabella ANAEXT
                        sSQL = "DELETE FROM anaext WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ax_conto = 0 AND ax_coddest = 0 AND ax_codlead = 0 AND ax_tipork = 'M'" & _
                            " AND ax_codart = " & CStrSQL(rwTampoi("rl_codart")) & _
                            " AND ax_matric = " & CStrSQL(rwTampoi("rl_matric"))

                        Execute(sSQL, , dbConn)
                    End If

                End If

            Next

            dt.Clear()

            'Aggiorno le matricole che risultano esser "esistenti"
            If bDelete Then

                ' Runs only when the document is being deleted; it lists the document's serial
                ' lines dated on or after dtDoc, with header creation date and time and the
                ' causale flags.
                Dim dtMatric As New DataTable
                sSQL = String.Format("SELECT tb_esist, tb_scacli, tb_carfor, testmag.tm_coddest, testmag.tm_datcreaz, testmag.tm_orcreaz, KEYMAG.*, MMA_MATRIC 
                   FROM KEYMAG 
                   INNER JOIN MOVMATR ON KEYMAG.CODDITT = MOVMATR.CODDITT AND KM_TIPORK = MMA_TIPORK AND KM_ANNO = MMA_ANNO
                   AND KM_SERIE = MMA_SERIE AND KM_NUMDOC = MMA_NUMDOC AND KM_RIGA = MMA_RIGA
                   inner join testmag on testmag.codditt = keymag.codditt and tm_tipork = km_tipork and tm_anno = km_anno
                   and tm_serie = km_serie and tm_numdoc = km_numdoc 
                   inner join tabcaum on tabcaum.tb_codcaum = keymag.km_causale 
                   WHERE KEYMAG.CODDITT = {0} AND km_aammgg >= {1}
                   AND KM_TIPORK = {2} and km_anno = {3} and km_serie = {4}
                   and km_numdoc = {5}
                   ", CStrSQL(strDitta), CDataSQL(dtDoc), CStrSQL(strTipork), nAnno, CStrSQL(strSerie), lNumdoc)
                dtMatric = OpenRecordset(sSQL, , dbConn)
                If dtMatric.Rows.Count > 0 Then
                    Dim bResoDaCliente As Boolean = False

                    'Verifico se il campo TB_ESIST del documento incrementale è spuntato la reso da cliente verrà memorizzata.
                    With dtMatric.Rows(0)
                        ' The decision is based on the first row only. Type "M" qualifies only if
                        ' its causale increases stock without tb_scacli or tb_carfor; type "N"
                        ' always goes to ResoDaCliente with the document's tm_tipobf.
                        If strTipork = "M" AndAlso NTSCInt(.Item("tb_esist")) = 1 AndAlso NTSCInt(.Item("tb_scacli")) = 0 AndAlso NTSCInt(.Item("tb_carfor")) = 0 Then
                            bResoDaCliente = ResoDaCliente(strDitta, nTipoBf)
                        ElseIf strTipork = "N" Then
                            bResoDaCliente = ResoDaCliente(strDitta, nTipoBf)
                        End If
                    End With
                    If bResoDaCliente Then
                        For Each rwMatric As DataRow In dtMatric.Rows
                            ' Checks whether any other document moved the same article and serial
                            ' on or after dtDoc and was created later. For example, this header at
                            ' creation time 10.5 and another on the same date at 11.0 counts as
                            ' later, so the serial is skipped.
                            sSQL = String.Format("select top 1 km_codart from keymag inner join movmatr on movmatr.codditt = keymag.codditt and mma_tipork = km_tipork
                       and mma_anno = km_anno and mma_serie = km_serie and mma_numdoc = km_numdoc and mma_riga = km_riga
                       inner join testmag on testmag.codditt = keymag.codditt and tm_tipork = km_tipork and tm_anno = km_anno
                       and tm_serie = km_serie and tm_numdoc = km_numdoc
                       where keymag.codditt = {0} and km_aammgg >= {1} and km_codart = {2}
                       and mma_matric = {3} and (km_tipork <> {4} or km_anno <> {5} 
                       or km_serie <> {6} or km_numdoc <> {7})
                       and (testmag.tm_datcreaz > {8} 
                            or (testmag.tm_datcreaz = {9} and testmag.tm_orcreaz > {10}))",
                                                      CStrSQL(strDitta), CDataSQL(dtDoc), CStrSQL(rwMatric("km_codart")), CStrSQL(rwMatric("mma_matric")), CStrSQL(strTipork), nAnno, CStrSQL(strSerie), lNumdoc,
                                                      CDataSQL(rwMatric("tm_datcreaz")), CDataSQL(rwMatric("tm_datcreaz")), CDblSQL(NTSCDec(rwMatric("tm_orcreaz"))))
                            ' A serial is reassigned only when no later document touched it;
                            ' otherwise the registry is left to that later movement.
                            If OpenRecordset(sSQL, , dbConn).Rows.Count = 0 Then
                                With rwMatric
                                    ' The serial is assigned to the line's account and the
                                    ' header's destination.
                                    sSQL = "UPDATE nnmatrics SET rl_conto = " & NTSCInt(.Item("km_conto")) & ", rl_coddest = " & NTSCInt(.Item("tm_coddest")) & ", rl_ultagg = " & CDataOraSQL(Now) & ", rl_opnome = " & CStrSQL(oApp.User.Nome)
                                    ' Finds the most recent document that decreased stock
                                    ' (tb_esist = -1) for this article and serial. Its tm_datdoc
                                    ' becomes the release date, and adding ar_garven months gives
                                    ' the warranty expiry: ar_garven = 24 puts the expiry 24
                                    ' months after tm_datdoc.
                                    sSelect = "SELECT TOP 1 tm_datdoc, DATEADD(mm, ar_garven, tm_datdoc) AS scadgarven FROM testmag " & _
                                              "INNER JOIN tabcaum ON testmag.tm_causale = tabcaum.tb_codcaum " & _
                                              "INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork AND " & _
                                              "testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc " & _
                                              "INNER JOIN movmatr ON movmag.codditt = movmatr.codditt AND movmag.mm_tipork = movmatr.mma_tipork AND " & _
                                              "movmag.mm_anno = movmatr.mma_anno AND movmag.mm_serie = movmatr.mma_serie AND movmag.mm_numdoc = movmatr.mma_numdoc " & _
                                              "AND movmag.mm_riga = movmatr.mma_riga INNER JOIN artico ON movmag.codditt = artico.codditt " & _
                                              "AND movmag.mm_codart = artico.ar_codart WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                                              " AND mm_codart = " & CStrSQL(NTSCStr(rwMatric("km_codart"))) & _
                                              " AND mma_matric = " & CStrSQL(NTSCStr(rwMatric("mma_matric"))) & _
                                              " AND tb_esist = -1 ORDER BY tm_datdoc DESC"
                                    dt = OpenRecordset(sSelect, , dbConn)
                                    ' With no such document, only account, destination and the
                                    ' audit fields are set.
                                    If dt.Rows.Count > 0 Then
                                        ' Se viene passata la data di carico anche il valore delle garanzie va aggiornato
                                        sSQL = sSQL & ", rl_dtrilascio = " & _
                                              CDataSQL(NTSCDate(dt.Rows(0)("tm_datdoc"))) & ", rl_dtscadgarven = " &
                                              CDataSQL(NTSCDate(dt.Rows(0)("scadgarven")))
                                    End If
                                    dt.Clear()
                                    dt.Dispose()
                                    ' Only registry rows with no account and no destination are
                                    ' reassigned, so a serial already assigned elsewhere keeps its
                                    ' owner.
                                    sSQL = sSQL & " WHERE codditt = " & CStrSQL(strDitta) &
                                " AND rl_codart = " & CStrSQL(NTSCStr(.Item("km_codart"))) &
                                " AND rl_matric = " & CStrSQL(NTSCStr(.Item("mma_matric"))) &
                                " AND rl_conto = 0 AND rl_coddest = 0"
                                End With
                                Execute(sSQL, , dbConn)
                            End If
                        Next
                    End If
                End If

            End If

            ' The early exits above also return True; a caller cannot tell "nothing to roll back"
            ' from "rolled back".
            Return True

        Catch ex As Exception
            ' If GestErr returns, the function ends without a Return and yields the Boolean
            ' default, False.
            GestErr(ex, Me, "")
        End Try

    End Function



End Class
