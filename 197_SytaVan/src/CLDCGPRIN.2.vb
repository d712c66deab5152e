' Loads the lines of an accounting entry from a query result into the working DataSet. Ordinary
' lines become rows of the PRINOT table, filled with settings taken from the CAUCSET table, while
' lines with an IVA register number only record which registers the entry uses. Both overloads of
' Apri_Carica_prinot first offer the call to a custom class through CheckInvokeCustomFunction, and
' the short overload otherwise forwards to the full one with no dttTabcauc. For each input row the
' full overload then calls Apri_Carica_moviva with the register slots gathered so far, and stops
' with False as soon as that call fails. The register slots and bIvaIndedManuale are ByRef and are
' never cleared here, so the caller's starting values take part in the results; only bCausale99 is
' reset.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Resources
Imports SytaVan.CLN__STD

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    ''' <summary>
    ''' Highest CAUCSET row index scanned when matching a line's pn_csriga, so the scan covers
    ''' indices 0 to 199. CAUCSET must hold rows up to the index the scan reaches, otherwise Rows(j)
    ''' throws and the error comes back as an NTSException.
    ''' </summary>
    Public Const MAXARRAYITEM As Integer = 199

    ''' <summary>
    ''' Overload without the causal table. If a custom class handles the call, its outputs are read
    ''' back from the argument list and its result is returned. Otherwise the call goes to the full
    ''' overload with dttTabcauc set to Nothing, which turns off the reverse-charge skip of IVA rows
    ''' there.
    ''' </summary>
    Public Overridable Function Apri_Carica_prinot( _
                       ByRef ds As DataSet, _
                       ByRef dttIn As DataTable, _
                       ByVal lModuliAbilitatiDitta As Integer, _
                       ByVal bGestRatei As Boolean, _
                       ByRef bIvaIndedManuale As Boolean, _
                       ByVal bAutoDoubleIva As Boolean, _
                       ByRef strTregiva1 As String, _
                       ByRef nRegiva1 As Integer, _
                       ByRef strAlfpro1 As String, _
                       ByRef nNumpro1 As Integer, _
                       ByRef strTregiva2 As String, _
                       ByRef nRegiva2 As Integer, _
                       ByRef strAlfpro2 As String, _
                       ByRef nNumpro2 As Integer, _
                       ByRef bCausale99 As Boolean, _
                       ByRef strErr As String, _
                       ByVal bCa2 As Boolean) As Boolean
        Try
            ' START - Chiamata funzionalita' custom -----------------------
            Dim oColValori As ArrayList
            Dim oValRitorno As [Object]
            oValRitorno = Nothing
            ' Arguments are packed in declaration order, and the copy-back below depends on these
            ' positions, so adding or reordering parameters means changing both lists together.
            oColValori = New ArrayList(New Object() _
                         {ds _
                         , dttIn _
                         , lModuliAbilitatiDitta _
                         , bGestRatei _
                         , bIvaIndedManuale _
                         , bAutoDoubleIva _
                         , strTregiva1 _
                         , nRegiva1 _
                         , strAlfpro1 _
                         , nNumpro1 _
                         , strTregiva2 _
                         , nRegiva2 _
                         , strAlfpro2 _
                         , nNumpro2 _
                         , bCausale99 _
                         , strErr _
                         , bCa2 _
                         })
            ' When CheckInvokeCustomFunction returns True, the custom class has handled the call
            ' and the standard code below does not run.
            If CheckInvokeCustomFunction(Me.CustomClass,
                                        Me,
                                        System.Reflection.MethodBase.GetCurrentMethod(),
                                        oColValori,
                                        oValRitorno) Then
                ' Only ByRef parameters are copied back. Positions 2, 3, 5 and 16 are ByVal inputs
                ' and are left out. Tables and booleans are assigned directly, while strings and
                ' integers pass through NTSCStr and NTSCInt.
                ds = oColValori(0)
                dttIn = oColValori(1)
                bIvaIndedManuale = oColValori(4)
                strTregiva1 = NTSCStr(oColValori(6))
                nRegiva1 = NTSCInt(oColValori(7))
                strAlfpro1 = NTSCStr(oColValori(8))
                nNumpro1 = NTSCInt(oColValori(9))
                strTregiva2 = NTSCStr(oColValori(10))
                nRegiva2 = NTSCInt(oColValori(11))
                strAlfpro2 = NTSCStr(oColValori(12))
                nNumpro2 = NTSCInt(oColValori(13))
                bCausale99 = oColValori(14)
                strErr = NTSCStr(oColValori(15))
                ' The custom result is an Object converted to Boolean on return, so a result left
                ' as Nothing makes the call report False.
                Return oValRitorno
            End If
            ' END - Chiamata funzionalita' custom -------------------------
            Return Apri_Carica_prinot(ds _
                       , dttIn _
                       , lModuliAbilitatiDitta _
                       , bGestRatei _
                       , bIvaIndedManuale _
                       , bAutoDoubleIva _
                       , strTregiva1 _
                       , nRegiva1 _
                       , strAlfpro1 _
                       , nNumpro1 _
                       , strTregiva2 _
                       , nRegiva2 _
                       , strAlfpro2 _
                       , nNumpro2 _
                       , bCausale99 _
                       , strErr _
                       , bCa2 _
                       , Nothing)
        Catch ex As Exception
            ' Any error, whether from the custom hook or the delegated overload, is passed to
            ' GestError and rethrown as an NTSException.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Full overload. It walks dttIn row by row, fills PRINOT or the register slots for each row,
    ''' then hands the same row index to Apri_Carica_moviva. dttTabcauc, when given, must hold at
    ''' least one row, because only its first row is read.
    ''' </summary>
    Public Overridable Function Apri_Carica_prinot(ByRef ds As DataSet, _
                               ByRef dttIn As DataTable, _
                               ByVal lModuliAbilitatiDitta As Integer, _
                               ByVal bGestRatei As Boolean, _
                               ByRef bIvaIndedManuale As Boolean, _
                               ByVal bAutoDoubleIva As Boolean, _
                               ByRef strTregiva1 As String, _
                               ByRef nRegiva1 As Integer, _
                               ByRef strAlfpro1 As String, _
                               ByRef nNumpro1 As Integer, _
                               ByRef strTregiva2 As String, _
                               ByRef nRegiva2 As Integer, _
                               ByRef strAlfpro2 As String, _
                               ByRef nNumpro2 As Integer, _
                               ByRef bCausale99 As Boolean, _
                               ByRef strErr As String, ByVal bCa2 As Boolean, _
                               ByRef dttTabcauc As DataTable) As Boolean
        ' i indexes dttIn rows and is also passed to Apri_Carica_moviva. j is reused, first for
        ' the PRINOT column copy and then for the CAUCSET scan; this works only because the two
        ' loops run one after the other.
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim Ok As Boolean = False

        Try
            ' START - Chiamata funzionalita' custom -----------------------
            Dim oColValori As ArrayList
            Dim oValRitorno As [Object]
            oValRitorno = Nothing
            oColValori = New ArrayList(New Object() _
                         {ds _
                         , dttIn _
                         , lModuliAbilitatiDitta _
                         , bGestRatei _
                         , bIvaIndedManuale _
                         , bAutoDoubleIva _
                         , strTregiva1 _
                         , nRegiva1 _
                         , strAlfpro1 _
                         , nNumpro1 _
                         , strTregiva2 _
                         , nRegiva2 _
                         , strAlfpro2 _
                         , nNumpro2 _
                         , bCausale99 _
                         , strErr _
                         , bCa2 _
                         , dttTabcauc _
                         })
            ' Same custom hook as the short overload, with dttTabcauc at position 17 also copied
            ' back.
            If CheckInvokeCustomFunction(Me.CustomClass,
                                        Me,
                                        System.Reflection.MethodBase.GetCurrentMethod(),
                                        oColValori,
                                        oValRitorno) Then
                ds = oColValori(0)
                dttIn = oColValori(1)
                bIvaIndedManuale = oColValori(4)
                strTregiva1 = NTSCStr(oColValori(6))
                nRegiva1 = NTSCInt(oColValori(7))
                strAlfpro1 = NTSCStr(oColValori(8))
                nNumpro1 = NTSCInt(oColValori(9))
                strTregiva2 = NTSCStr(oColValori(10))
                nRegiva2 = NTSCInt(oColValori(11))
                strAlfpro2 = NTSCStr(oColValori(12))
                nNumpro2 = NTSCInt(oColValori(13))
                bCausale99 = oColValori(14)
                strErr = NTSCStr(oColValori(15))
                dttTabcauc = oColValori(17)
                Return oValRitorno
            End If
            ' END - Chiamata funzionalita' custom -------------------------

            bCausale99 = False

            ' An empty dttIn skips the loop, and the method returns True after accepting both
            ' tables unchanged.
            For i = 0 To dttIn.Rows.Count - 1
                ' Rows with causal 9998 add nothing to PRINOT or to the register slots, but they
                ' still reach Apri_Carica_moviva at the end of the loop.
                If NTSCInt(dttIn.Rows(i).Item("pn_causale")) = 9998 Then
                Else
                    ' A 9999 row in position 0 or 1 turns on bIvaIndedManuale. Because the flag is
                    ' ByRef and not reset, a True passed in by the caller has the same effect.
                    If NTSCInt(dttIn.Rows(i).Item("pn_causale")) = 9999 And i < 2 Then
                        bIvaIndedManuale = True
                    End If

                    ' A 9999 row counts as bCausale99 only while bIvaIndedManuale is False, for
                    ' example 9999 at row 3 when rows 0 and 1 are other causals and the flag was
                    ' False on entry. With the flag True, a 9999 row is handled like any other
                    ' line below.
                    If NTSCInt(dttIn.Rows(i).Item("pn_causale")) = 9999 And Not bIvaIndedManuale Then
                        bCausale99 = True
                    Else
                        ' Rows with a positive register number are IVA lines. They feed the
                        ' register slots and never get a PRINOT row.
                        If NTSCInt(dttIn.Rows(i).Item("pn_nregiva")) > 0 Then
                            If dttIn.Rows(i).Item("pn_tregiva").ToString.Trim <> "" Then
                                ' Slot 1 takes the first register met, while nRegiva1 is still 0,
                                ' and any later row with that same type and number. Any other
                                ' register goes to slot 2, where a later different register
                                ' overwrites it. Example: rows V/1, V/1, A/2 give slot 1 = V/1 and
                                ' slot 2 = A/2; a further B/3 would replace A/2.
                                If (nRegiva1 = 0 Or (nRegiva1 = NTSCInt(dttIn.Rows(i).Item("pn_nregiva")) And strTregiva1 = dttIn.Rows(i).Item("pn_tregiva").ToString)) Then
                                    strTregiva1 = dttIn.Rows(i).Item("pn_tregiva").ToString
                                    nRegiva1 = NTSCInt(dttIn.Rows(i).Item("pn_nregiva"))
                                    strAlfpro1 = dttIn.Rows(i).Item("pn_alfpro").ToString
                                    nNumpro1 = NTSCInt(dttIn.Rows(i).Item("pn_numpro"))
                                Else
                                    strTregiva2 = dttIn.Rows(i).Item("pn_tregiva").ToString
                                    nRegiva2 = NTSCInt(dttIn.Rows(i).Item("pn_nregiva"))
                                    strAlfpro2 = dttIn.Rows(i).Item("pn_alfpro").ToString
                                    nNumpro2 = NTSCInt(dttIn.Rows(i).Item("pn_numpro"))
                                End If
                            End If

                            ' The skip applies only when the causal table is given, its type
                            ' tb_tipmov is E and it has a nonzero tb_numregi2. In that case, rows
                            ' on register type V or C whose tb_revcharge is not N are skipped.
                            If Not dttTabcauc Is Nothing Then
                                If dttTabcauc.Rows(0).Item("tb_tipmov").ToString = "E" Then
                                    If NTSCInt(dttTabcauc.Rows(0).Item("tb_numregi2")) <> 0 Then
                                        If NTSCStr(dttIn.Rows(i).Item("tb_revcharge")) <> "N" And (NTSCStr(dttIn.Rows(i).Item("pn_tregiva")) = "V" Or NTSCStr(dttIn.Rows(i).Item("pn_tregiva")) = "C") Then
                                            ' The label sits just before Next, so the jump skips
                                            ' only this row's Apri_Carica_moviva call and the loop
                                            ' goes on with the next row.
                                            GoTo lblcontinue
                                        End If
                                    End If
                                End If
                            End If

                        Else
                            ' ============================================ 
                            ' ======       Carica dati prinot      ======== 
                            ' ============================================ 
                            ds.Tables("PRINOT").Rows.Add(ds.Tables("PRINOT").NewRow)
                            ' The row just added is the last one, so the With block fills it in
                            ' place.
                            With ds.Tables("PRINOT").Rows(ds.Tables("PRINOT").Rows.Count - 1)

                                ' ============================================ 
                                ' ======      Carica dati estratti     ======== 
                                ' ============================================ 
                                For j = 0 To ds.Tables("PRINOT").Columns.Count - 1
                                    ' Names shorter than three characters are filtered out before
                                    ' Substring(0, 3), which would throw on them. Every PRINOT
                                    ' column with a PN_ prefix, in any case, must also exist in
                                    ' dttIn, or the Item lookup throws.
                                    If ds.Tables("PRINOT").Columns(j).ColumnName.Length > 2 Then
                                        If ds.Tables("PRINOT").Columns(j).ColumnName.Substring(0, 3).ToUpper = "PN_" Then
                                            .Item(ds.Tables("PRINOT").Columns(j).ColumnName) = dttIn.Rows(i).Item(ds.Tables("PRINOT").Columns(j).ColumnName)
                                        End If
                                    End If
                                Next

                                ' ============================================ 
                                ' ======      Campi supplementari      ======== 
                                ' ============================================ 
                                .Item("CODDITT") = dttIn.Rows(i).Item("codditt")
                                .Item("xx_descontrop") = NTSCStr(dttIn.Rows(i).Item("descontrop").ToString)
                                ' When pn_contodef is nonzero, the two accounts swap. pn_conto
                                ' shows pn_contodef, pn_contodef keeps the original account,
                                ' xx_sosppr becomes S and the description comes from an_descr1d.
                                ' Example: pn_conto 100 and pn_contodef 200 give pn_conto 200 and
                                ' pn_contodef 100. Later tests read pn_contodef from dttIn, so
                                ' they see the value before the swap.
                                .Item("pn_conto") = IIf(NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0, dttIn.Rows(i).Item("pn_contodef"), dttIn.Rows(i).Item("pn_conto"))
                                .Item("xx_tipo") = dttIn.Rows(i).Item("an_tipo").ToString
                                .Item("xx_tpsogiva") = dttIn.Rows(i).Item("an_tpsogiva").ToString
                                .Item("pn_contodef") = IIf(NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0, dttIn.Rows(i).Item("pn_conto"), 0)
                                .Item("xx_sosppr") = IIf(NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0, "S", "N").ToString
                                .Item("xx_conto") = IIf(NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0, dttIn.Rows(i).Item("an_descr1d"), dttIn.Rows(i).Item("an_descr1"))
                                .Item("xx_flci") = " "
                                ' xx_flci stays blank unless bCa2 is set or bit 128 of the module
                                ' mask is on. For example, a mask of 130 includes 128, so an_flci
                                ' is copied.
                                If bCa2 Then
                                    .Item("xx_flci") = dttIn.Rows(i).Item("an_flci")
                                Else
                                    If (lModuliAbilitatiDitta And 128) <> 0 Then
                                        .Item("xx_flci") = dttIn.Rows(i).Item("an_flci")
                                    End If
                                End If
                                .Item("xx_accperi") = dttIn.Rows(i).Item("an_accperi")
                                ' When bGestRatei is False, an_accperi values S and D are shown as
                                ' N; other values pass through as read.
                                If Not bGestRatei And (.Item("xx_accperi").ToString = "S" Or .Item("xx_accperi").ToString = "D") Then
                                    .Item("xx_accperi") = "N"
                                End If

                                ' ============================================ 
                                ' ======          Dati di valuta       ======== 
                                ' ============================================ 
                                If NTSCInt(dttIn.Rows(i).Item("pn_codvalu")) <> 0 Then
                                    ' With a zero currency code, the description is cleared and
                                    ' pn_cambio is forced to 0, whatever value was copied from
                                    ' dttIn.
                                    .Item("xx_desvalu") = dttIn.Rows(i).Item("tb_desvalu").ToString
                                Else
                                    .Item("xx_desvalu") = ""
                                    .Item("pn_cambio") = 0
                                End If

                                ' ============================================ 
                                ' ======          Tipo di conto        ======== 
                                ' ============================================ 
                                .Item("xx_tipmov") = dttIn.Rows(i).Item("tb_tipmov")

                                ' ============================================ 
                                ' ======  Se il conto e'on Partite Saldo  ======== 
                                ' ============================================ 
                                .Item("xx_descss") = dttIn.Rows(i).Item("asd_desunpro")

                                ' ============================================ 
                                ' =========  Usati nella tab scadenze  ======== 
                                ' ============================================ 
                                .Item("xx_importoda") = IIf(dttIn.Rows(i).Item("pn_darave").ToString = "D", dttIn.Rows(i).Item("pn_dare"), dttIn.Rows(i).Item("PN_AVERE"))
                                ' xx_importoda and xx_impvalda take the dare amounts when
                                ' pn_darave is D, and the avere amounts for any other value, blank
                                ' included.
                                .Item("xx_impvalda") = IIf(dttIn.Rows(i).Item("pn_darave").ToString = "D", dttIn.Rows(i).Item("PN_DAREVAL"), dttIn.Rows(i).Item("pn_avereval"))

                                ' ============================================ 
                                ' ======          Segnaconto           ======== 
                                ' ============================================ 
                                Ok = False
                                ' Finds the first CAUCSET row whose cs_riga equals pn_csriga as
                                ' text and is not zero. A line with pn_csriga 0 therefore never
                                ' matches and falls to the defaults below.
                                For j = 0 To MAXARRAYITEM
                                    If ds.Tables("CAUCSET").Rows(j).Item("cs_riga").ToString = dttIn.Rows(i).Item("pn_csriga").ToString _
                                              And NTSCInt(ds.Tables("CAUCSET").Rows(j).Item("cs_riga")) <> 0 Then
                                        .Item("xx_daraved") = ds.Tables("CAUCSET").Rows(j).Item("cs_darave")
                                        .Item("xx_tcd") = ds.Tables("CAUCSET").Rows(j).Item("cs_tcd")
                                        .Item("xx_cd") = ds.Tables("CAUCSET").Rows(j).Item("cs_cd")
                                        .Item("xx_mastrod") = ds.Tables("CAUCSET").Rows(j).Item("cs_mastrod")
                                        .Item("xx_ccd") = ds.Tables("CAUCSET").Rows(j).Item("cs_ccd")
                                        .Item("xx_desriga") = IIf(ds.Tables("CAUCSET").Rows(j).Item("cs_desriga").ToString = "", "", ds.Tables("CAUCSET").Rows(j).Item("cs_desriga"))
                                        .Item("xx_helpriga") = ds.Tables("CAUCSET").Rows(j).Item("cs_helpriga")
                                        .Item("xx_propobb") = ds.Tables("CAUCSET").Rows(j).Item("cs_propobb")
                                        ' Se il conto non e' definito il segnaconto non viene prelevato
                                        If NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0 Then
                                            ' The sign check comes from an_cksegnod when
                                            ' pn_contodef is set, and from an_cksegno otherwise. A
                                            ' blank value falls back to the matched row's
                                            ' cs_darave.
                                            If dttIn.Rows(i).Item("an_cksegnod").ToString.Trim = "" Then
                                                .Item("xx_cksegno") = ds.Tables("CAUCSET").Rows(j).Item("cs_darave")
                                            Else
                                                .Item("xx_cksegno") = dttIn.Rows(i).Item("an_cksegnod")
                                            End If
                                        Else
                                            If dttIn.Rows(i).Item("an_cksegno").ToString.Trim = "" Then
                                                .Item("xx_cksegno") = ds.Tables("CAUCSET").Rows(j).Item("cs_darave")
                                            Else
                                                .Item("xx_cksegno") = dttIn.Rows(i).Item("an_cksegno")
                                            End If
                                        End If

                                        ' ============================================ 
                                        ' ======          Dati aggiuntivi      ======== 
                                        ' ============================================ 
                                        .Item("xx_tipoop") = ds.Tables("CAUCSET").Rows(j).Item("cs_tipoop")
                                        .Item("xx_autdescau") = ds.Tables("CAUCSET").Rows(j).Item("cs_autdescau")
                                        .Item("xx_autimp") = ds.Tables("CAUCSET").Rows(j).Item("cs_autimp")
                                        .Item("xx_incrtot1") = ds.Tables("CAUCSET").Rows(j).Item("cs_incrtot1")
                                        .Item("xx_incrtot2") = ds.Tables("CAUCSET").Rows(j).Item("cs_incrtot2")
                                        .Item("xx_autcontr") = ds.Tables("CAUCSET").Rows(j).Item("cs_autcontr")
                                        .Item("xx_order") = ds.Tables("CAUCSET").Rows(j).Item("cs_order")
                                        .Item("xx_autimpss") = ds.Tables("CAUCSET").Rows(j).Item("cs_autimpss")
                                        ' pn_tipmovr is a PN_ column already copied from dttIn, so
                                        ' a matched CAUCSET row overrides it. Without a match, the
                                        ' copied value stays.
                                        .Item("pn_tipmovr") = ds.Tables("CAUCSET").Rows(j).Item("cs_tipmovr")
                                        .Item("xx_impnonm") = ds.Tables("CAUCSET").Rows(j).Item("cs_impnonm")
                                        .Item("xx_autconto") = ds.Tables("CAUCSET").Rows(j).Item("cs_autconto")
                                        .Item("xx_codcacad") = ds.Tables("CAUCSET").Rows(j).Item("cs_codcacad")
                                        .Item("xx_codcacaa") = ds.Tables("CAUCSET").Rows(j).Item("cs_codcacaa")
                                        ' Exit For keeps the first match, so duplicate cs_riga
                                        ' values in CAUCSET after it are ignored.
                                        Ok = True
                                        Exit For
                                    End If
                                Next
                                ' Without a matching CAUCSET row, the helper columns get neutral
                                ' values: blanks, zeros, N flags and xx_propobb P. The sign check
                                ' comes from the account alone and is left blank when the account
                                ' has none, with no cs_darave fallback.
                                If Not Ok Then
                                    .Item("xx_daraved") = " "
                                    .Item("xx_tcd") = " "
                                    .Item("xx_cd") = 0
                                    .Item("xx_mastrod") = 0
                                    .Item("xx_ccd") = 0
                                    .Item("xx_desriga") = ""
                                    .Item("xx_helpriga") = ""
                                    .Item("xx_propobb") = "P"
                                    If NTSCInt(dttIn.Rows(i).Item("pn_contodef")) <> 0 Then
                                        If dttIn.Rows(i).Item("an_cksegnod").ToString.Trim = "" Then
                                            .Item("xx_cksegno") = " "
                                        Else
                                            .Item("xx_cksegno") = dttIn.Rows(i).Item("an_cksegnod")
                                        End If
                                    Else
                                        If dttIn.Rows(i).Item("an_cksegno").ToString.Trim = "" Then
                                            .Item("xx_cksegno") = " "
                                        Else
                                            .Item("xx_cksegno") = dttIn.Rows(i).Item("an_cksegno")
                                        End If
                                    End If
                                    .Item("xx_tipoop") = 0
                                    .Item("xx_autdescau") = 0
                                    .Item("xx_autimp") = 0
                                    .Item("xx_incrtot1") = 0
                                    .Item("xx_incrtot2") = 0
                                    .Item("xx_autcontr") = 0
                                    .Item("xx_order") = 0
                                    .Item("xx_autimpss") = "N"
                                    .Item("xx_impnonm") = "N"
                                    .Item("xx_autconto") = 0
                                    .Item("xx_codcacad") = 0
                                    .Item("xx_codcacaa") = 0
                                End If
                            End With

                        End If  ' If NTSCInt(dttIn.Rows(i).Item("pn_nregiva")) > 0 Then
                    End If
                End If

                ' Called for every row that reaches this point, PRINOT line or IVA line alike. The
                ' register slots passed in hold what was gathered from the caller's initial
                ' values, this row and the earlier rows, but not from later ones.
                If Me.Apri_Carica_moviva(ds, _
                                                dttIn, _
                                                i, _
                                                bAutoDoubleIva, _
                                                strTregiva1, _
                                                nRegiva1, _
                                                strTregiva2, _
                                                nRegiva2, _
                                                strErr) = False Then
                    ' Returning here skips the AcceptChanges calls, so PRINOT rows added so far
                    ' keep their Added state.
                    Return False
                End If
' Target of the reverse-charge jump. Only the moviva call for the current row is bypassed.
lblcontinue:
            Next
            ' AcceptChanges marks every loaded row Unchanged, so these rows become the starting
            ' state of the entry rather than pending insertions. ds must contain a MOVIVA table
            ' even when no IVA row was loaded.
            ds.Tables("PRINOT").AcceptChanges()                 'Accetta tutti i cambiamenti effettuati nella tabella
            ds.Tables("MOVIVA").AcceptChanges()

            Return True

        Catch ex As Exception
            ' Errors from the loop, such as a missing column or a CAUCSET table with too few rows,
            ' are passed to GestError and rethrown as an NTSException.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
