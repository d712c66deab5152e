' Selects artest rows for one supplier account, optionally one brand, changed on or after a given
' date, and then applies one such row at a time to the company's article data. Elaborazione works
' inside a single transaction on its own connection. It copies the flagged field groups into
' artico, upserts up to three artval description rows, adds the unit and pack barcodes to barcode,
' and finally copies the resulting artico row into TTARTICOX under an instid. The DataRow that
' Elaborazione reads carries the same ae_ column names that LeggiTabella selects from artest.
' VerificaPresenzaDatiDaStampare then reports whether any TTARTICOX-style table holds rows for a
' given instid.
Option Strict Off
Option Explicit On

Imports System.Collections.ArrayList
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Data-layer class whose methods build SQL text and run it through OpenRecordset and Execute;
''' every method rewraps failures as NTSException via GestError.
''' </summary>
Public Class CLDMGELCT
    Inherits CLD__BASE


    ''' <summary>
    ''' Convenience overload that always passes bMarca = True, so the brand filter on ae_codmarc is
    ''' always applied here.
    ''' </summary>
    Overridable Function LeggiTabella(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dsOut As DataSet, ByVal nConto As Integer, ByVal nMarca As Integer, ByVal dateDataAgg As Date) As Boolean
        Try
            Return LeggiTabella(strDitta, strNomeTabella, dsOut, nConto, nMarca, dateDataAgg, True)

        Catch ex As Exception

            ' No SQL text exists at this level, so GestError gets no statement; the inner overload
            ' reports its own query.
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

        End Try

    End Function


    ''' <summary>
    ''' Returns True when the query finds at least one artest row and False when it finds none; the
    ''' rows are handed back through the ByRef dsOut.
    ''' </summary>
    Overridable Function LeggiTabella(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dsOut As DataSet, ByVal nConto As Integer, ByVal nMarca As Integer, ByVal dateDataAgg As Date, ByVal bMarca As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim oPars As Object = Nothing
        Dim oParsObj As Object = Nothing

        Try
            'se ! vuoto uso il ritorno
            oPars = New ArrayList(New Object() _
                    {strDitta, strNomeTabella, dsOut, nConto, nMarca, dateDataAgg, bMarca})

            ' When a custom override handles the call, its outputs replace the standard query:
            ' dsOut is read back from index 2 of oPars, which must stay the position of dsOut in
            ' the array built above, and the Boolean result comes from oParsObj.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, oPars, oParsObj) Then
                dsOut = oPars.Item(2)
                Return CBool(oParsObj)
            End If

            ' Example: nConto 1234, bMarca True, nMarca 5 gives "... ae_forn = 1234 AND ae_codmarc
            ' = 5 AND ae_ultagg >= <date> ORDER BY codditt, ae_codartf"; with bMarca False the
            ' brand clause is dropped. IIf returns Object, hence the ToString. strDitta is not
            ' part of the filter, so rows of every codditt can come back, grouped by the ORDER BY.
            strSQL = "SELECT * FROM artest WHERE ae_codart IS NOT NULL AND ae_codart <> '' AND ae_forn = " _
                   & nConto & IIf(bMarca, " AND ae_codmarc = " & nMarca, "").ToString _
                   & " AND ae_ultagg >= " & CDataSQL(dateDataAgg) & " ORDER BY codditt, ae_codartf"

            ' The result table is named strNomeTabella, and the row count below looks it up by
            ' that same name.
            dsOut = OpenRecordset(strSQL, , strNomeTabella)

            If dsOut.Tables(strNomeTabella).Rows.Count = 0 Then Return False

            Return True

        Catch ex As Exception

            ' Unlike the short overload, the failing query text is passed to GestError so it
            ' travels with the error.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Always returns True unless an exception is thrown, including when the article is skipped or
    ''' a barcode clash rolls everything back. strErrore is written only in the two barcode clash
    ''' paths and otherwise keeps whatever the caller passed in. Each Boolean flag switches one
    ''' group of fields or writes on or off.
    ''' </summary>
    Overridable Function Elaborazione(ByVal strDitta As String, ByRef dtrIn As DataRow, _
                                      ByVal bDescrizione As Boolean, ByVal bClasseSconto As Boolean, ByVal bStatus As Boolean, _
                                      ByVal bGruppo As Boolean, ByVal bFamiglia As Boolean, ByVal bNomenclatura As Boolean, ByVal bNote1 As Boolean, _
                                      ByVal bRrfence As Boolean, ByVal bPesi As Boolean, ByVal bLotto As Boolean, ByVal bBarcode As Boolean, _
                                      ByRef strErrore As String, ByVal nInstid As Integer) As Boolean
        ' Holds every statement in turn; its last value is what the Catch reports when a step
        ' fails.
        Dim sSQLQualifica As String = ""
        Dim cnMagExpPRO As DbConnection = Nothing
        ' Reused as the result of each lookup in sequence; only the last artico read feeds the
        ' TTARTICOX insert.
        Dim tb As DataTable = New DataTable

        Try

            ' Every statement in this method runs on this one connection, which the Finally block
            ' closes on every exit path.
            cnMagExpPRO = ApriDB()

            ' The later AnnullaTrans, ChiudiTrans and IsInTrans calls take no connection argument
            ' and refer to this transaction.
            ApriTrans(cnMagExpPRO)

            With Me

                ' ValCodiceDb is asked about ae_codart against ARTICO for this ditta. When it
                ' answers False, the transaction is rolled back before any write and the row
                ' counts as processed (True).
                If .ValCodiceDb(NTSCStr(dtrIn.Item("ae_codart")), strDitta, "ARTICO", "S", , tb) = False Then

                    AnnullaTrans()

                    Return True

                End If

            End With

            '-------------------------
            'Preparo Sql per update anagrafica
            '--------------------------
            sSQLQualifica = "UPDATE artico SET"

            ' Each enabled group appends "column = value," with a trailing comma. The ar_ultagg
            ' assignment appended at the end is unconditional and closes the list, so the
            ' statement stays valid even with every flag False. Example: only bClasseSconto set
            ' and ae_clascon 3 gives "UPDATE artico SET ar_clascon = 3, ar_ultagg = ... WHERE
            ' ...".
            If bDescrizione Then
                sSQLQualifica &= " ar_descr = " & CStrSQL(dtrIn.Item("ae_descr")) _
                               & ", ar_desint = " & CStrSQL(dtrIn.Item("ae_desint")) & ","
            End If

            If bClasseSconto Then
                sSQLQualifica &= " ar_clascon = " & NTSCInt(dtrIn.Item("ae_clascon")) & ","
            End If

            If bStatus Then
                ' Only the status letters D, E, S and V change artico; any other value, including
                ' blank, adds nothing to the SET list.
                Select Case NTSCStr(dtrIn.Item("ae_status"))
                    Case "D"
                        sSQLQualifica &= " ar_stalist = 'N', ar_stainv = 'N', ar_stasche = 'N', ar_consmrp = 'N',"
                    Case "E"
                        sSQLQualifica &= " ar_inesaur = 'S',"
                    Case "S"
                        sSQLQualifica &= " ar_stalist = 'N',"
                    Case "V"
                        sSQLQualifica &= " ar_stalist = 'N', ar_blocco = 'S',"
                End Select
            End If

            If bGruppo Then
                sSQLQualifica &= " ar_gruppo = " & NTSCInt(dtrIn.Item("ae_gruppo")) _
                               & ", ar_sotgru = " & NTSCInt(dtrIn.Item("ae_sotgru")) & ","
            End If

            If bFamiglia Then
                sSQLQualifica &= " ar_famprod = " & CStrSQL(dtrIn.Item("ae_famprod")) & ","
            End If

            If bNomenclatura Then
                sSQLQualifica &= " ar_codnomc = " & CStrSQL(dtrIn.Item("ae_codnomc")) & ","
            End If

            If bNote1 Then
                sSQLQualifica &= " ar_note = " & CStrSQL(dtrIn.Item("ae_note")) & ","
            End If

            If bRrfence Then
                sSQLQualifica &= " ar_rrfence = " & NTSCInt(dtrIn.Item("ae_rrfence")) & ","
            End If

            ' Decimal source values go through NTSCDec and then CDblSQL to become SQL numeric
            ' text; the same pairing is used for every decimal column below.
            If bPesi Then
                sSQLQualifica &= " ar_pesolor = " & CDblSQL(NTSCDec(dtrIn.Item("ae_pesolor"))) _
                               & ", ar_pesonet = " & CDblSQL(NTSCDec(dtrIn.Item("ae_pesonet"))) _
                               & ", ar_volume = " & CDblSQL(NTSCDec(dtrIn.Item("ae_volume"))) & ","
            End If

            If bLotto Then
                sSQLQualifica &= " ar_minord = " & CDblSQL(NTSCDec(dtrIn.Item("ae_minordin"))) _
                               & ", ar_sublotto = " & CDblSQL(NTSCDec(dtrIn.Item("ae_sublotto"))) & ","
            End If

            ' ar_ultagg takes the source row's ae_ultagg rather than the current time, whereas the
            ' artval and barcode writes below stamp Date.Now.
            sSQLQualifica &= " ar_ultagg = " & CDataSQL(NTSCStr(dtrIn.Item("ae_ultagg"))) & " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(dtrIn.Item("ae_codart"))

            'Esecuzione sql per update dell'articolo sull'anagrafica.
            Execute(sSQLQualifica, , cnMagExpPRO)

            '-------------------------
            'Preparo Sql per istruzioni descrizioni 
            '--------------------------
            If bDescrizione Then
                'Descrizione lingua 1
                If Trim(NTSCStr(dtrIn.Item("ae_descrl1"))) <> "" Or Trim(NTSCStr(dtrIn.Item("ae_desintl1"))) <> "" Then
                    ' Language 1 is written only when its description or its internal description
                    ' is non-blank after trimming. The SELECT decides between UPDATE and INSERT,
                    ' so artval keeps one row per codditt, ax_codart and ax_codvalu.
                    sSQLQualifica = "SELECT * FROM artval" & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 1"
                    tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                    If tb.Rows.Count > 0 Then
                        ' The UPDATE also resets the three key columns to the values it filters
                        ' on, and it leaves ax_note untouched.
                        sSQLQualifica = "UPDATE artval SET codditt = " & CStrSQL(strDitta) & ", ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & ", ax_codvalu = 1" _
                                      & ", ax_descr = " & CStrSQL(dtrIn.Item("ae_descrl1")) _
                                      & ",  ax_desint = " & CStrSQL(dtrIn.Item("ae_desintl1")) _
                                      & ",  ax_ultagg = " & CDataSQL(Date.Now) _
                                      & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 1"
                    Else
                        ' A new row gets ax_note NULL and the current time as ax_ultagg.
                        sSQLQualifica = "INSERT INTO artval (codditt, ax_codart, ax_codvalu, ax_descr, ax_desint, ax_ultagg, ax_note)" _
                                      & " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(dtrIn.Item("ae_codart")) & ", " & CInt(1) & ", " & CStrSQL(dtrIn.Item("ae_descrl1")) & ", " & CStrSQL(dtrIn.Item("ae_desintl1")) & ", " & CDataSQL(Date.Now) & ", " & "NULL)"
                    End If
                    Execute(sSQLQualifica, , cnMagExpPRO)
                End If
                'Descrizione lingua 2
                If Trim(NTSCStr(dtrIn.Item("ae_descrl2"))) <> "" Or Trim(NTSCStr(dtrIn.Item("ae_desintl2"))) <> "" Then
                    ' Same upsert as language 1, keyed on ax_codvalu = 2 and reading the l2
                    ' columns.
                    sSQLQualifica = "SELECT * FROM artval" & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 2"
                    tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                    If tb.Rows.Count > 0 Then
                        sSQLQualifica = "UPDATE artval SET codditt = " & CStrSQL(strDitta) & ", ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & ", ax_codvalu = 2" _
                                      & ", ax_descr = " & CStrSQL(dtrIn.Item("ae_descrl2")) _
                                      & ",  ax_desint = " & CStrSQL(dtrIn.Item("ae_desintl2")) _
                                      & ",  ax_ultagg = " & CDataSQL(Date.Now) _
                                      & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 2"
                    Else
                        sSQLQualifica = "INSERT INTO artval (codditt, ax_codart, ax_codvalu, ax_descr, ax_desint, ax_ultagg, ax_note)" _
                                      & " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(dtrIn.Item("ae_codart")) & ", " & CInt(2) & ", " & CStrSQL(dtrIn.Item("ae_descrl2")) & ", " & CStrSQL(dtrIn.Item("ae_desintl2")) & ", " & CDataSQL(Date.Now) & ", " & "NULL)"
                    End If
                    Execute(sSQLQualifica, , cnMagExpPRO)
                End If
                'Descrizione lingua 3
                If Trim(NTSCStr(dtrIn.Item("ae_descrl3"))) <> "" Or Trim(NTSCStr(dtrIn.Item("ae_desintl3"))) <> "" Then
                    ' Same upsert with ax_codvalu = 3. The three blocks differ only in that value
                    ' and the column suffix, so a change to one must be repeated in the other two.
                    sSQLQualifica = "SELECT * FROM artval" & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 3"
                    tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                    If tb.Rows.Count > 0 Then
                        sSQLQualifica = "UPDATE artval SET codditt = " & CStrSQL(strDitta) & ", ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & ", ax_codvalu = 3" _
                                      & ", ax_descr = " & CStrSQL(dtrIn.Item("ae_descrl3")) _
                                      & ",  ax_desint = " & CStrSQL(dtrIn.Item("ae_desintl3")) _
                                      & ",  ax_ultagg = " & CDataSQL(Date.Now) _
                                      & " WHERE codditt = " & CStrSQL(strDitta) & " AND ax_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND ax_codvalu = 3"
                    Else
                        sSQLQualifica = "INSERT INTO artval (codditt, ax_codart, ax_codvalu, ax_descr, ax_desint, ax_ultagg, ax_note)" _
                                      & " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(dtrIn.Item("ae_codart")) & ", " & CInt(3) & ", " & CStrSQL(dtrIn.Item("ae_descrl3")) & ", " & CStrSQL(dtrIn.Item("ae_desintl3")) & ", " & CDataSQL(Date.Now) & ", " & "NULL)"
                    End If
                    Execute(sSQLQualifica, , cnMagExpPRO)
                End If
            End If

            '-------------------------
            'Preparo Sql per istruzioni barcode 
            '-------------------------

            If bBarcode Then

                ' Unit barcode: when the code is already linked to this article, nothing is
                ' written. It is inserted only if no other article of the same ditta uses it.
                If Trim(NTSCStr(dtrIn.Item("ae_codeump"))) <> "" Then
                    sSQLQualifica = "SELECT bc_code FROM barcode" & " WHERE bc_code = " & CStrSQL(dtrIn.Item("ae_codeump")) & " AND bc_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND codditt = " & CStrSQL(strDitta)
                    tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                    If tb.Rows.Count <= 0 Then
                        'Barcode non presente proseguo

                        'Controllo nuovamente per assicurarmi che non esista per un altro articolo
                        sSQLQualifica = "SELECT bc_code FROM barcode" & " WHERE bc_code = " & CStrSQL(dtrIn.Item("ae_codeump")) & " AND bc_codart <> " & CStrSQL(dtrIn.Item("ae_codart")) & " AND codditt = " & CStrSQL(strDitta)
                        tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                        ' A clash rolls back the whole transaction, undoing the artico update and
                        ' artval writes already executed. It then returns before the pack barcode
                        ' and the TTARTICOX copy are reached.
                        If tb.Rows.Count > 0 Then
                            'errore la chiave deve essere univoca per ditta, annullo e ciao
                            strErrore = "Codice barcode: |" & NTSCStr(dtrIn.Item("ae_codeump")) & "| già presente per la ditta |" & strDitta _
                                        & "|" & vbCrLf & "Generazione articolo non possibile."
                            AnnullaTrans()
                            Return True
                        End If

                        ' The VALUES are split across two assignments and must follow the twelve
                        ' columns in order. This one fills codditt, article, bc_datins = now,
                        ' code, unit, bc_quant = 1, bc_orins = 0 and bc_datagg = now.
                        sSQLQualifica = "INSERT INTO barcode (codditt, bc_codart, bc_datins, bc_code, bc_unmis, bc_quant, bc_orins, bc_datagg, bc_oragg, bc_tipo, bc_tagl, bc_fase)" _
                                      & " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(dtrIn.Item("ae_codart")) & "," _
                                      & " " & CDataSQL(Date.Now) & "," _
                                      & " " & CStrSQL(dtrIn.Item("ae_codeump")) & ", " & CStrSQL(dtrIn.Item("ae_unmis")) & ", " & 1 & ", " & 0 & "," _
                                      & " " & CDataSQL(Date.Now) & ","
                        ' This supplies bc_oragg = 0, bc_tipo 'E', bc_tagl NULL and bc_fase 0,
                        ' which completes the twelve values.
                        sSQLQualifica = sSQLQualifica & " " & 0 & ", " & "'E'" & ", " & "NULL" & "," & 0 & ")"
                        Execute(sSQLQualifica, , cnMagExpPRO)
                    End If
                End If

                'Solo barcode confezione 2

                If Trim(NTSCStr(dtrIn.Item("ae_codeconf"))) <> "" Then
                    ' Pack barcode, checked only after the unit barcode passed. If ae_codeconf
                    ' equals ae_codeump, the unit insert above already linked that code to this
                    ' article, so this SELECT finds it and no pack row is added.
                    sSQLQualifica = "SELECT bc_code FROM barcode" & " WHERE bc_code = " & CStrSQL(dtrIn.Item("ae_codeconf")) & " AND bc_codart = " & CStrSQL(dtrIn.Item("ae_codart")) & " AND codditt = " & CStrSQL(strDitta)
                    tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                    If tb.Rows.Count <= 0 Then
                        'Barcode non presente proseguo

                        'Controllo nuovamente per assicurarmi che non esista per un altro articolo
                        sSQLQualifica = "SELECT bc_code FROM barcode" & " WHERE bc_code = " & CStrSQL(dtrIn.Item("ae_codeconf")) & " AND bc_codart <> " & CStrSQL(dtrIn.Item("ae_codart")) & " AND codditt = " & CStrSQL(strDitta)
                        tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)
                        If tb.Rows.Count > 0 Then
                            'errore la chiave deve essere univoca per ditta, annullo e ciao
                            strErrore = "Codice barcode: |" & NTSCStr(dtrIn.Item("ae_codeconf")) & "| già presente per la ditta |" & strDitta _
                                        & "|" & vbCrLf & "Generazione articolo non possibile."
                            AnnullaTrans()
                            Return True
                        End If

                        ' The pack barcode uses unit ae_confez2. Its quantity ae_qtacon2 passes
                        ' through NTSCDec, so a fractional quantity is kept.
                        sSQLQualifica = "INSERT INTO barcode (codditt, bc_codart, bc_datins, bc_code, bc_unmis, bc_quant, bc_orins, bc_datagg, bc_oragg, bc_tipo, bc_tagl, bc_fase)" _
                                      & " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(dtrIn.Item("ae_codart")) & "," _
                                      & " " & CDataSQL(Date.Now) & "," _
                                      & " " & CStrSQL(dtrIn.Item("ae_codeconf")) & ", " & CStrSQL(dtrIn.Item("ae_confez2")) & ", " & CDblSQL(NTSCDec(dtrIn.Item("ae_qtacon2"))) & ", " & 0 & "," _
                                      & " " & CDataSQL(Date.Now) & ","
                        ' Same trailing four values as the unit barcode insert.
                        sSQLQualifica = sSQLQualifica & " " & 0 & ", " & "'E'" & ", " & "NULL" & "," & 0 & ")"
                        Execute(sSQLQualifica, , cnMagExpPRO)
                    End If
                End If

            End If

            '-------------------------
            'Preparo Sql per istruzioni di aggiornamento estesa  
            '--------------------------
            sSQLQualifica = "SELECT * FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(dtrIn.Item("ae_codart"))
            ' The article is re-read inside the transaction, so the copy below carries the values
            ' just written. Rows(0) is read without a count check; an empty result throws, and the
            ' Catch then rolls back.
            tb = OpenRecordset(sSQLQualifica, , cnMagExpPRO)

            '-------------------------
            'Preparo Sql di inserimento tabella temporanea TTARTICOX
            '--------------------------
            sSQLQualifica = "INSERT INTO TTARTICOX (instid, codditt, ar_codart, ar_codalt, ar_descr, ar_desint, ar_tipo, ar_unmis, ar_unmis2, ar_conver" & _
                " , ar_confez2, ar_qtacon2, ar_forn, ar_forn2, ar_codiva, ar_gruppo, ar_sotgru, ar_controp" & _
                " , ar_catlifo, ar_claprov, ar_clascon, ar_ubicaz, ar_scomin, ar_scomax, ar_minord" & _
                " , ar_ggrior, ar_sostit, ar_controa, ar_reparto, ar_stalist, ar_ultagg, ar_contriva, ar_oragg, ar_datins, ar_orins, ar_tipprom, ar_famprod, ar_numecr, ar_areacm3, ar_codvuo, ar_flricmar" & _
                ", ar_codpdon, ar_ricar1, ar_ricar2, ar_garacq, ar_garven, ar_gesvar, ar_prevar, ar_prorig, ar_percvst, ar_codnomc, ar_pesolor, ar_pesonet, ar_paeorig, ar_livmindb, ar_coddb, ar_stainv" & _
                ", ar_stasche, ar_geslotti, ar_inesaur, ar_note, ar_tipoopz, ar_polriord, ar_gescomm, ar_fpfence, ar_rrfence, ar_sostituito, ar_critico, ar_codroot, ar_codvar1, ar_codvar2, ar_codvar3" & _
                ", ar_formula, ar_nummisure, ar_contros, ar_pesoca, ar_gestmatr, ar_umdapr, ar_magstock, ar_magprod, ar_magvend, ar_umintra2, ar_codappr, ar_codmarc" & _
                ", ar_tipokit, ar_perqta, ar_fcorrlt, ar_magnoconf, ar_codtipa, ar_verdb" & _
                " , ar_blocco, ar_um4, ar_umdapra, ar_umpdapr, ar_umpdapra, ar_opnome, ar_gif1" & _
                " , ar_gif2, ar_ggant, ar_ggpost, ar_gescon, ar_flmod, ar_codimba" & _
                " , ar_misura1, ar_misura2, ar_misura3, ar_gesubic, ar_gesfasi, ar_ultfase, ar_volume, ar_makebuy, ar_sublotto, ar_maxlotto, ar_ggragg, ar_ripriord, ar_perragg, ar_gestser" & _
                ", ar_tipitemcp3, ar_codtagl, ar_anno, ar_codstag, ar_cartric, ar_cartcanas, ar_cartcanol, ar_scosic)"
            ' Values follow the column list position by position: nInstid and strDitta first, then
            ' each artico column. Strings go through CStrSQL, integers through NTSCInt, decimals
            ' through NTSCDec with CDblSQL, and dates through NTSCStr with CDataSQL. Adding a
            ' column means editing both lists at the same position.
            sSQLQualifica = sSQLQualifica & " VALUES (" & nInstid & ", " & CStrSQL(strDitta) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_codart")) & ", " & CStrSQL(tb.Rows(0).Item("ar_codalt")) & ", " & CStrSQL(tb.Rows(0).Item("ar_descr")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_desint")) & ", " & CStrSQL(tb.Rows(0).Item("ar_tipo")) & ", " & CStrSQL(tb.Rows(0).Item("ar_unmis")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_unmis2")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_conver"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_confez2"))) & ", " & _
                    CDblSQL(NTSCDec(tb.Rows(0).Item("ar_qtacon2"))) & ", " & NTSCInt(tb.Rows(0).Item("ar_forn")) & ", " & NTSCInt(tb.Rows(0).Item("ar_forn2")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_codiva")) & ", " & NTSCInt(tb.Rows(0).Item("ar_gruppo")) & ", " & NTSCInt(tb.Rows(0).Item("ar_sotgru")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_controp")) & ", " & NTSCInt(tb.Rows(0).Item("ar_catlifo")) & ", " & NTSCInt(tb.Rows(0).Item("ar_claprov")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_clascon")) & ", " & CStrSQL(tb.Rows(0).Item("ar_ubicaz")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_scomin"))) & ", " & _
                    CDblSQL(NTSCDec(tb.Rows(0).Item("ar_scomax"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_minord"))) & ", " & NTSCInt(tb.Rows(0).Item("ar_ggrior")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_sostit")) & ", " & NTSCInt(tb.Rows(0).Item("ar_controa")) & ", " & NTSCInt(tb.Rows(0).Item("ar_reparto")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_stalist")) & ", " & CDataSQL(NTSCStr(tb.Rows(0).Item("ar_ultagg"))) & ", " & CStrSQL(tb.Rows(0).Item("ar_contriva")) & ", " & NTSCInt(tb.Rows(0).Item("ar_oragg")) & ", " & CDataSQL(NTSCStr(tb.Rows(0).Item("ar_datins"))) & ", " & NTSCInt(tb.Rows(0).Item("ar_orins")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_tipprom")) & ", " & CStrSQL(tb.Rows(0).Item("ar_famprod")) & ", " & NTSCInt(tb.Rows(0).Item("ar_numecr")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_areacm3")) & ", " & NTSCInt(tb.Rows(0).Item("ar_codvuo")) & ", " & CStrSQL(tb.Rows(0).Item("ar_flricmar")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_codpdon")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_ricar1"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_ricar2"))) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_garacq")) & ", " & NTSCInt(tb.Rows(0).Item("ar_garven")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gesvar")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_prevar")) & ", " & CStrSQL(tb.Rows(0).Item("ar_prorig")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_percvst"))) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_codnomc")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_pesolor"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_pesonet"))) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_paeorig")) & ", " & NTSCInt(tb.Rows(0).Item("ar_livmindb")) & ", " & CStrSQL(tb.Rows(0).Item("ar_coddb")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_stainv")) & ", " & CStrSQL(tb.Rows(0).Item("ar_stasche")) & ", " & CStrSQL(tb.Rows(0).Item("ar_geslotti")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_inesaur")) & ", " & CStrSQL(tb.Rows(0).Item("ar_note")) & ", " & CStrSQL(tb.Rows(0).Item("ar_tipoopz")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_polriord")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gescomm")) & ", " & NTSCInt(tb.Rows(0).Item("ar_fpfence")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_rrfence")) & ", " & CStrSQL(tb.Rows(0).Item("ar_sostituito")) & ", " & CStrSQL(tb.Rows(0).Item("ar_critico")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_codroot")) & ", " & CStrSQL(tb.Rows(0).Item("ar_codvar1")) & ", " & CStrSQL(tb.Rows(0).Item("ar_codvar2")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_codvar3")) & ", " & CStrSQL(tb.Rows(0).Item("ar_formula")) & ", " & NTSCInt(tb.Rows(0).Item("ar_nummisure")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_contros")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_pesoca"))) & ", " & CStrSQL(tb.Rows(0).Item("ar_gestmatr")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_umdapr")) & ", " & NTSCInt(tb.Rows(0).Item("ar_magstock")) & ", " & NTSCInt(tb.Rows(0).Item("ar_magprod")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_magvend")) & ", " & CStrSQL(tb.Rows(0).Item("ar_umintra2")) & ", " & NTSCInt(tb.Rows(0).Item("ar_codappr")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_codmarc")) & ", " & CStrSQL(tb.Rows(0).Item("ar_tipokit")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_perqta"))) & ", " & _
                    CDblSQL(NTSCDec(tb.Rows(0).Item("ar_fcorrlt"))) & ", " & NTSCInt(tb.Rows(0).Item("ar_magnoconf")) & ", " & NTSCInt(tb.Rows(0).Item("ar_codtipa")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_verdb")) & ", " & CStrSQL(tb.Rows(0).Item("ar_blocco")) & ", " & CStrSQL(tb.Rows(0).Item("ar_um4")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_umdapra")) & ", " & CStrSQL(tb.Rows(0).Item("ar_umpdapr")) & ", " & CStrSQL(tb.Rows(0).Item("ar_umpdapra")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_opnome")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gif1")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gif2")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_ggant")) & ", " & NTSCInt(tb.Rows(0).Item("ar_ggpost")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gescon")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_flmod")) & ", " & NTSCInt(tb.Rows(0).Item("ar_codimba")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_misura1"))) & ", " & _
                    CDblSQL(NTSCDec(tb.Rows(0).Item("ar_misura2"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_misura3"))) & ", " & CStrSQL(tb.Rows(0).Item("ar_gesubic")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_gesfasi")) & ", " & NTSCInt(tb.Rows(0).Item("ar_ultfase")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_volume"))) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_makebuy")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_sublotto"))) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_maxlotto"))) & ", " & NTSCInt(tb.Rows(0).Item("ar_ggragg")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_ripriord")) & ", " & CStrSQL(tb.Rows(0).Item("ar_perragg")) & ", " & CStrSQL(tb.Rows(0).Item("ar_gestser")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_tipitemcp3")) & ", " & NTSCInt(tb.Rows(0).Item("ar_codtagl")) & ", " & NTSCInt(tb.Rows(0).Item("ar_anno")) & ", " & _
                    NTSCInt(tb.Rows(0).Item("ar_codstag")) & ", " & CStrSQL(tb.Rows(0).Item("ar_cartric")) & ", " & CStrSQL(tb.Rows(0).Item("ar_cartcanas")) & ", " & _
                    CStrSQL(tb.Rows(0).Item("ar_cartcanol")) & ", " & CDblSQL(NTSCDec(tb.Rows(0).Item("ar_scosic"))) & ")"

            Execute(sSQLQualifica, , cnMagExpPRO)

            ' The commit comes only after the TTARTICOX insert, so the artico, artval, barcode and
            ' TTARTICOX writes succeed or fail together.
            ChiudiTrans()

            ' The Finally block closes the connection again; DbConnection.Close on an already
            ' closed connection does not throw.
            cnMagExpPRO.Close()

            Return True

        Catch ex As Exception

            ' The rollback happens only if a transaction is still open. The rethrow reports the
            ' last statement built, which is the one that failed when Execute or OpenRecordset
            ' threw.
            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(ex, Me, sSQLQualifica, oApp.InfoError))

        Finally
            ' This runs on every exit, including the early returns after AnnullaTrans, so the
            ' connection opened by ApriDB is always released once it exists.
            If cnMagExpPRO IsNot Nothing Then cnMagExpPRO.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns True as soon as the named table holds at least one row with this instid. Otherwise
    ''' the function ends without a Return and yields the Boolean default, False. strDittaCorrente
    ''' is not used in the query.
    ''' </summary>
    Overridable Function VerificaPresenzaDatiDaStampare(ByVal strDittaCorrente As String, ByVal strTabellaTemporanea As String, ByVal nInstid As Integer) As Boolean

        Dim strSql As String = ""

        Try

            ' The table name is placed into the SQL text, and the same name is used for the result
            ' table, which is why the lookup below must use strTabellaTemporanea.
            strSql = "SELECT TOP 1 instid FROM " & strTabellaTemporanea & _
                     " WHERE instid = " & nInstid
            If OpenRecordset(strSql, , strTabellaTemporanea).Tables(strTabellaTemporanea).Rows.Count > 0 Then
                Return True
            End If

        Catch ex As Exception

            ' The query text is passed along so the error shows which table and instid were
            ' queried.
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError))

        End Try
    End Function

End Class
