' Two pre-save checks on the document's conto lavoro (subcontracting) rows, both working on the
' header table dttET, the row table dttEC and, for 'T' documents, the extra row table dttECIMP.
' The first checks that every row whose causale and warehouse types call for it carries its
' references to a conto lavoro note or to a production load, and that such a referenced load row
' exists. The second groups the referenced rows and compares each group with the residual balance
' of the referenced conto lavoro line. Both report problems through ThrowRemoteEvent and return
' False to block the save, except where the quantity check is set to warn only.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDBO__LISTINO
Imports SytaVan.CLDCOLLE__MAG
Imports SytaVan.CLDMOVILOTTI
Imports SytaVan.CLDCOLLE__MAT
Imports SytaVan.CLDCOLLE__COM
Imports SytaVan.CLDBASE__CONT
Imports SytaVan.CLDBANCHE
Imports SytaVan.CLDART__ANAG
Imports SytaVan.CLDDESTBOLLA
Imports SytaVan.CLDCONFERME
Imports SytaVan.CLDMOVIMAG
Imports SytaVan.NTSCalcoli
Imports SytaVan.CLDTMMASK
Imports SytaVan.CLDCODICI__IVA
Imports SytaVan.CLDETMARKER

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True when nothing is missing, False after raising a message for the first violation
    ''' found; checks run in a fixed order and stop at the first failure. Rows with ec_codart 'D' or
    ''' 'M' are excluded from every filter.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckContoLavoro() As Boolean
        Dim aEC() As DataRow = Nothing
        Dim k As Integer = 0
        Dim bTrovato As Boolean = False


        Try
            ' Documents of type 'W' or ')' skip every check and pass.
            If dttET.Rows(0)("et_tipork").ToString = "W" OrElse _
                dttET.Rows(0)("et_tipork").ToString = ")" Then
                TestPreSalvaTestmag_CheckContoLavoro = True
                Exit Function
            End If

            ' Rows of the main warehouse whose flag and causale type demand a conto lavoro note
            ' reference but have ec_clnum = 0; only the first offending row is named in the
            ' message.
            aEC = dttEC.Select("(xxo_flclavo = 'C' OR xxo_flclavo = 'F' OR xxo_flclavo = 'X') AND (xxo_tipcaum = 'S' OR xxo_tipcaum = 'F' OR xxo_tipcaum = 'Y' OR xxo_tipcaum = 'X') AND ec_clnum = 0 AND ec_codart <> 'D' AND ec_codart <> 'M'")
            If aEC.Length > 0 Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734888425063839, "Mancano i riferimenti alla bolla di carico in conto lavoro per la riga |" & aEC(0)("ec_riga").ToString & "|; il tipo di causale di magazzino e il tipo del magazzino li richiedono.")))
                TestPreSalvaTestmag_CheckContoLavoro = False
                Exit Function
            End If
            ' Same test for the second warehouse, applied only to rows that have one (ec_magaz2 <>
            ' 0) and using its own flag and causale columns.
            aEC = dttEC.Select("ec_magaz2 <> 0 AND (xxo_flclavo2 = 'C' OR xxo_flclavo2 = 'F' OR xxo_flclavo2 = 'X') AND (xxo_tipcaum2 = 'S' OR xxo_tipcaum2 = 'F' OR xxo_tipcaum2 = 'Y' OR xxo_tipcaum2 = 'X') AND ec_clnum = 0 AND ec_codart <> 'D' AND ec_codart <> 'M'")
            If aEC.Length > 0 Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669168533125000, "Mancano i riferimenti alla bolla di carico in conto lavoro per la riga |" & aEC(0)("ec_riga").ToString & "|; il tipo di causale di magazzino e il tipo del magazzino li richiedono.")))
                TestPreSalvaTestmag_CheckContoLavoro = False
                Exit Function
            End If
            ' 'T' documents also carry rows in dttECIMP, linked back to dttEC rows through
            ' ec_prriga; only phase-0 rows are checked here.
            If dttET.Rows(0)("et_tipork").ToString = "T" Then
                ' scarico
                aEC = dttECIMP.Select("xxo_flclavo = 'F' AND xxo_tipcaum = 'S' AND ec_clnum = 0 AND ec_codart <> 'D' AND ec_codart <> 'M' AND ec_fase = 0")
                If aEC.Length > 0 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130993980438572592, "Mancano i riferimenti alla bolla di carico in conto lavoro per la riga |" & aEC(0)("ec_riga").ToString & "| dello scarico di produzione (associata alla riga |" & aEC(0)("ec_prriga").ToString & "|del carico); il tipo di causale di magazzino e il tipo del magazzino li richiedono.")))
                    TestPreSalvaTestmag_CheckContoLavoro = False
                    Exit Function
                End If

                ' carico 
                aEC = dttECIMP.Select("(xxo_flclavo = 'C' OR xxo_flclavo = 'X') AND xxo_tipcaum = 'S' AND ec_clnum = 0 AND ec_codart <> 'D' AND ec_codart <> 'M' AND ec_fase = 0")
                ' Rows with flag C or X and no note reference are an error only if the linked
                ' dttEC row is itself a phase-0 article row, unless
                ' bAttribRifCLavAttSuScarProdArtFasi makes every such row mandatory.
                If aEC.Length > 0 Then
                    If bAttribRifCLavAttSuScarProdArtFasi Then
                        ' questa riga è obbligatoria in quanto è gestita come prima lavorazione
                        bTrovato = True
                    Else
                        bTrovato = False
                        For k = 0 To aEC.Length - 1
                            If dttEC.Select("ec_riga = " & aEC(k)("ec_prriga").ToString & " AND ec_codart <> 'D' AND ec_codart <> 'M' AND ec_fase = 0").Length > 0 Then
                                bTrovato = True
                                Exit For
                            End If
                        Next
                    End If
                    ' When the flag made the row mandatory, k is still 0, so the message names the
                    ' first offending row; otherwise k is the index where the search stopped with
                    ' Exit For.
                    If bTrovato Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129082824849384766, "Mancano i riferimenti alla bolla di carico in conto lavoro per la riga |" & aEC(k)("ec_riga").ToString & "| dello scarico di produzione (associata alla riga |" & aEC(k)("ec_prriga").ToString & "|del carico); il tipo di causale di magazzino e il tipo del magazzino li richiedono.")))
                        TestPreSalvaTestmag_CheckContoLavoro = False
                        Exit Function
                    End If
                End If


            End If

            ' With bClavMan off, rows with flag C and causale type E on articles not managed by
            ' phases must reference a production load (ec_ccnum <> 0).
            If bClavMan = False Then
                aEC = dttEC.Select("xxo_flclavo = 'C' AND xxo_tipcaum = 'E' AND ec_ccnum = 0 AND ec_codart <> 'D' AND ec_codart <> 'M' AND xxo_gesfasi = 'N'")
                If aEC.Length > 0 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669172834062500, "Mancano i riferimenti al carico di produzione, per il conto lavoro attivo, per la riga |" & aEC(0)("ec_riga").ToString & "|; il tipo di causale di magazzino e il tipo del magazzino li richiedono.")))
                    TestPreSalvaTestmag_CheckContoLavoro = False
                    Exit Function
                End If
            End If

            ' This existence check runs whatever bClavMan is: each filled reference is looked up
            ' by company, type, year, series, number and row, and the first one not found fails
            ' the save.
            aEC = dttEC.Select("xxo_flclavo = 'C' AND xxo_tipcaum = 'E' AND ec_ccnum <> 0 AND ec_codart <> 'D' AND ec_codart <> 'M' AND xxo_gesfasi = 'N'")
            For k = 0 To aEC.Length - 1
                If oCldBoll.EsisteMovmagRiga(strDittaCorrente, aEC(k)("ec_cctipo").ToString, NTSCInt(aEC(k)("ec_ccanno")), aEC(k)("ec_ccserie").ToString, NTSCInt(aEC(k)("ec_ccnum")), NTSCInt(aEC(k)("ec_ccriga"))) = False Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669177024375000, "I riferimenti al carico di produzione, per il conto lavoro attivo, per la riga |" & aEC(k)("ec_riga").ToString & "|, fanno riferimento ad una riga di carico di produzione inesistente.")))
                    TestPreSalvaTestmag_CheckContoLavoro = False
                    Exit Function
                End If
            Next

            If bClavMan = False Then
                ' With bClavMan off, phase-managed articles with flag C or X and causale type E
                ' must have commessa management set to 'S'.
                aEC = dttEC.Select("(xxo_flclavo = 'C' OR xxo_flclavo = 'X') AND xxo_tipcaum = 'E' AND xxo_gesfasi = 'S' AND xxo_gescomm <> 'S'")
                If aEC.Length > 0 Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669174491875000, "Articolo '|" & aEC(0)("ec_codart").ToString & "|', riga |" & aEC(0)("ec_riga").ToString & "|: è obbligatorio utilizzare una gestione a commessa su 'Ordini/impegni/magazzino' su questo articolo gestito a fasi, quando si gestisce il conto/lavoro attivo con causali di magazzino di tipo 'Reso lavorato con trasform. c/lav (att)'.")))
                    TestPreSalvaTestmag_CheckContoLavoro = False
                    Exit Function
                End If
            End If

            TestPreSalvaTestmag_CheckContoLavoro = True

        Catch ex As Exception
            ' GestErr handles any exception; if it returns, the function result keeps its default
            ' False.
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Quantity check; nContoLavoroCheckQta 0 disables it, 1 stops at the first shortfall returning
    ''' False, and any other value raises a message for every failing group yet still returns True.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckContoLavoroQta() As Boolean
        Dim k As Integer = 0
        Dim dtTmp As New DataTable
        Dim dtTmpSaldi As New DataTable
        Dim oGroupBy As New CLEGROUPBY
        Dim aEc() As DataRow = Nothing
        Dim bFaiSaldoEx As Boolean = False
        Dim aSC() As DataRow = Nothing

        Try
            If nContoLavoroCheckQta = 0 Then
                TestPreSalvaTestmag_CheckContoLavoroQta = True
                Exit Function
            End If

            If NTSCStr(dttET.Rows(0)("et_tipork")) = "W" OrElse _
                NTSCStr(dttET.Rows(0)("et_tipork")) = ")" Then
                TestPreSalvaTestmag_CheckContoLavoroQta = True
                Exit Function
            End If

            ' Array di righe caricate fasi avanzate esternamente (e non scaricate esternamente)
            '
            If NTSCStr(dttET.Rows(0)("et_tipork")) = "T" Then
                ' elabora documento caricato fasi avanzate esternamente
                dtTmp = New DataTable()
                ' Type 'T' documents are grouped once, from dttECIMP, and the k loop below is not
                ' used for them.
                If oGroupBy.NTSGroupBy(dttECIMP, dtTmp, "ec_codart, ec_fase, ec_magaz, ec_lotto, xxo_flclavo, xxo_tipcaum, sum(ec_quant) As xx_quant, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga", _
                    "(xxo_flclavo = 'C' OR xxo_flclavo = 'F' OR xxo_flclavo = 'X') AND (xxo_tipcaum = 'S' OR xxo_tipcaum = 'F') AND ec_clnum <> 0 AND ec_codart <> 'D' AND ec_codart <> 'M'", _
                    "ec_codart, ec_fase, ec_magaz, xxo_flclavo, xxo_tipcaum, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga") = False Then
                    TestPreSalvaTestmag_CheckContoLavoroQta = False
                    Exit Function
                End If

            Else
                ' elabora documento normale
ElaboraDttEC1:
                ' k picks the pass: 0 groups the main warehouse columns, 1 (reached through GoTo
                ' at the end) groups the second warehouse columns.
                If k = 0 Then
                    dtTmp = New DataTable()
                    ' conto lavoro passivo diretto
                    If oGroupBy.NTSGroupBy(dttEC, dtTmp, "ec_codart, ec_fase, ec_magaz, ec_lotto, xxo_flclavo, xxo_tipcaum, sum(ec_quant) as xx_quant, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga", _
                        "(xxo_flclavo = 'C' OR xxo_flclavo = 'F' OR xxo_flclavo = 'X') AND (xxo_tipcaum = 'S' OR xxo_tipcaum = 'F') AND ec_clnum <> 0 AND ec_codart <> 'D' AND ec_codart <> 'M'", _
                        "ec_codart, ec_fase, ec_magaz, xxo_flclavo, xxo_tipcaum, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga") = False Then
                        TestPreSalvaTestmag_CheckContoLavoroQta = False
                        Exit Function
                    End If
                Else
                    ' conto lavoro passivo diretto
                    dtTmp = New DataTable()
                    ' The second-warehouse columns are aliased to the main column names so the
                    ' loop after this block reads both passes the same way.
                    If oGroupBy.NTSGroupBy(dttEC, dtTmp, "ec_codart, ec_fase, ec_magaz2 as ec_magaz, ec_lotto, xxo_flclavo2 as xxo_flclavo, xxo_tipcaum2 as xxo_tipcaum, sum(ec_quant) as xx_quant, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga", _
                        "ec_magaz2 <> 0 AND (xxo_flclavo2 = 'C' OR xxo_flclavo2 = 'F' OR xxo_flclavo2 = 'X') AND (xxo_tipcaum2 = 'S' OR xxo_tipcaum2 = 'F') AND ec_clnum <> 0 AND ec_codart <> 'D' AND ec_codart <> 'M'", _
                        "ec_codart, ec_fase, ec_magaz2, xxo_flclavo2, xxo_tipcaum2, ec_cltipo, ec_clanno, ec_clserie, ec_clnum, ec_clriga") = False Then
                        TestPreSalvaTestmag_CheckContoLavoroQta = False
                        Exit Function
                    End If
                End If
            End If
            '
            aEc = dtTmp.Select("xx_quant > 0")
            '
            For Each oDR As DataRow In aEc
                ' La deroga sul controllo della quantità scaricata è possibile nel caso di c/lavoro passivo
                ' E con la deroga per documento già emesso
                bFaiSaldoEx = False
                ' The production balance is used only for documents not yet issued, with causale
                ' type E and flag C or X; every other group reads the conto lavoro balance,
                ' filtered by lot.
                If Not bDocEmesso AndAlso _
                    NTSCStr(oDR("xxo_tipcaum")) = "E" AndAlso (NTSCStr(oDR("xxo_flclavo")) = "C" Or NTSCStr(oDR("xxo_flclavo")) = "X") Then
                    bFaiSaldoEx = True
                End If
                If bFaiSaldoEx Then
                    ' If the balance cannot be opened the group is skipped with no message and
                    ' does not count as a failure.
                    If ApriSaldiClavProd(dttET.Rows(0), NTSCStr(oDR("ec_codart")), NTSCInt(oDR("ec_fase")), NTSCInt(oDR("ec_magaz")), dtTmpSaldi, True) = False Then
                        Continue For
                    End If
                Else
                    If ApriSaldiClavEx(dttET.Rows(0), NTSCStr(oDR("ec_codart")), NTSCInt(oDR("ec_fase")), NTSCInt(oDR("ec_magaz")), dtTmpSaldi, 0, bTMclav, lTmNumIT, True, NTSCInt(oDR("ec_lotto"))) = False Then
                        Continue For
                    End If
                End If


                ' Picks the balance line of the referenced conto lavoro row, matched on type,
                ' year, series, number, row and lot; type and series go through CStrSQL, the
                ' numbers are written as they are.
                Dim sFiltro As String = "mm_cltipo = " & CStrSQL(oDR("ec_cltipo")) & " AND mm_clanno = " & NTSCStr(oDR("ec_clanno")) & " AND mm_clserie = " & CStrSQL(oDR("ec_clserie")) & " AND mm_clnum = " & NTSCStr(oDR("ec_clnum")) & " AND mm_clriga = " & NTSCStr(oDR("ec_clriga"))
                sFiltro &= " and mm_lotto = " & NTSCInt(oDR("ec_lotto"))
                ' qui recupera riga saldo c/lavoro spedito che ha generato la bolla di c/lavoro con cui stiamo effettuando il reso
                aSC = dtTmpSaldi.Select(sFiltro)
                ' Passes only when a balance line exists and its saldo is zero or more; a saldo of
                ' -2.5 fails and is reported as 2.5 missing, the saldo negated.
                If aSC.Length > 0 AndAlso NTSCDec(aSC(0)("saldo")) >= 0 Then
                Else
                    If aSC.Length > 0 Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131719851937991514, "Saldo c/to lavoro:" & vbCrLf & _
                                                           "L'articolo '|" & NTSCStr(oDR("ec_codart")) & "|', fase |" & NTSCStr(oDR("ec_fase")) & "|, lotto |" & CStr(NTSCInt(oDR("ec_lotto"))) & "|, è stato collegato alla bolla di c/to lavoro (ANNO/SERIE/NUMERO/RIGA) |" & _
                                                           NTSCStr(oDR("ec_clanno")) & "/" & NTSCStr(oDR("ec_clserie")) & "/" & NTSCStr(oDR("ec_clnum")) & "/" & NTSCStr(oDR("ec_clriga")) & "|." & vbCrLf & _
                                                           "Il saldo residuo di quella riga di c/to lavoro è inferiore alla quantità scaricata con questo documento." & vbCrLf & _
                                                           "Quantità mancante: |" & (NTSCDec(aSC(0)("saldo")) * (-1)).ToString(oApp.FormatQta) & _
                                                   "|")))
                    Else
                        ' No matching balance line is reported separately, since the residual
                        ' cannot be computed.
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131719851937991515, "Saldo c/to lavoro:" & vbCrLf & _
                                                           "L'articolo '|" & NTSCStr(oDR("ec_codart")) & "|', fase |" & NTSCStr(oDR("ec_fase")) & "|, lotto |" & CStr(NTSCInt(oDR("ec_lotto"))) & "|, è stato collegato alla bolla di c/to lavoro (ANNO/SERIE/NUMERO/RIGA) |" & _
                                                           NTSCStr(oDR("ec_clanno")) & "/" & NTSCStr(oDR("ec_clserie")) & "/" & NTSCStr(oDR("ec_clnum")) & "/" & NTSCStr(oDR("ec_clriga")) & "|." & vbCrLf & _
                                                           "Non è stato però possibile determinare il saldo residuo di quella riga di c/to lavoro." & vbCrLf & _
                                                           "Verificare la correttezza dei dati.")))
                    End If

                    ' Setting 1 aborts on the first failing group; with other settings the loop
                    ' goes on to report every group.
                    If nContoLavoroCheckQta = 1 Then
                        ' uscita immediata
                        TestPreSalvaTestmag_CheckContoLavoroQta = False
                        Exit Function
                    End If
                End If

            Next

            ' After the first pass of a non-'T' document, run the grouping and checks once more
            ' for the second warehouse.
            If k = 0 And Not NTSCStr(dttET.Rows(0)("et_tipork")) = "T" Then
                k = 1
                GoTo ElaboraDttEC1
            End If

            TestPreSalvaTestmag_CheckContoLavoroQta = True

        Catch ex As Exception
            ' Any exception goes to GestErr; if it returns, the result stays at its default False.
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
