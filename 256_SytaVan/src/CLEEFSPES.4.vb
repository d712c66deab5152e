' Saves one edited detail row into the shared SPRIGHE table kept in dsShared, and prepares the
' column defaults that new detail rows start with. RigheSetDefaultValue fills a DataSet's SPRIGHE
' columns from the database and then from the current context (strQuadro, lConto and the header
' test values). RigheSalva later copies an edited row into dsShared, taking identity data from the
' header row. It appends a new row with the next sp_progr, or updates the row already holding that
' sp_progr. It then commits dsShared and clears bRigheHasChanges.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region " Spare Parts Righe "

    ''' <summary>
    ''' dtrT is the header row supplying the spt_* identity fields, and dtrR is the edited detail
    ''' row. Returns False when RighePreSalva rejects the row. On an exception that is reported
    ''' through ThrowRemoteEvent instead of thrown, the function ends without a Return, so it also
    ''' yields False.
    ''' </summary>
    Public Overridable Function RigheSalva(ByRef dtrT As DataRow, ByRef dtrR As DataRow) As Boolean
        Dim dtrRowsFound() As DataRow
        Dim i As Integer
        Dim lProgr As Integer = 0

        Try

            If Not RighePreSalva(dtrR) Then
                Return False
            End If

            ' The flag is reset on every call and set only for a modified row whose
            ' sp_riepilogativo went from "N" to "S". For example, original "N" and current "S"
            ' sets it; original "S" and current "N" leaves it False.
            bAggiornaRiepilogativo = False
            If dtrR.RowState = DataRowState.Modified Then
                If NTSCStr(dtrR("sp_riepilogativo")) = "S" And NTSCStr(dtrR("sp_riepilogativo", DataRowVersion.Original)) = "N" Then
                    bAggiornaRiepilogativo = True
                End If
            End If

            If dtrR.RowState = DataRowState.Added Then

                ' The next progressive is the largest existing sp_progr plus one: sorting
                ' ascending and taking the last row gives the maximum. With rows 1, 2 and 5 the
                ' new row gets 6, and gaps are never reused. An empty table starts at 0, so the
                ' first row gets 1.
                If dsShared.Tables("SPRIGHE").Rows.Count > 0 Then
                    dtrRowsFound = dsShared.Tables("SPRIGHE").Select("", "sp_progr")
                    lProgr = NTSCInt(dtrRowsFound(dtrRowsFound.Length - 1)("sp_progr"))
                End If
                lProgr += 1

                ' Adding an empty value array creates a row that holds only column defaults.
                ' Rows.Add appends, so the new row is the last one in the collection.
                dsShared.Tables("SPRIGHE").Rows.Add(New Object() {})
                Dim dtr As DataRow
                dtr = dsShared.Tables("SPRIGHE").Rows(dsShared.Tables("SPRIGHE").Rows.Count - 1)
                dtr.Item("codditt") = strDittaCorrente
                dtr.Item("sp_progr") = lProgr
                ' The number is written back to dtrR so that a later save of the same row finds it
                ' through the sp_progr filter in the update branch.
                dtrR("sp_progr") = lProgr
                dtr.Item("sp_idelab") = lIdelab
                dtr.Item("sp_quadro") = strQuadro
                dtr.Item("sp_tipmov") = NTSCStr(dtrR("sp_tipmov"))
                dtr.Item("sp_tipdoc") = NTSCStr(dtrR("sp_tipdoc"))
                dtr.Item("sp_idencf") = NTSCStr(dtrT("spt_idencf"))
                dtr.Item("sp_tipoconto") = NTSCStr(dtrT("spt_tipoconto"))
                dtr.Item("sp_conto") = NTSCInt(dtrR("sp_conto"))
                dtr.Item("xx_descr1") = NTSCStr(dtrR("xx_descr1"))

                ' The source of the VAT number depends on the section. For FE, FR, N and NR it
                ' comes from the detail row; for every other section it comes from the header. The
                ' fiscal code below uses a different set (FE, NE, DF). So "NE" takes its fiscal
                ' code from the row but its VAT number from the header.
                Select Case strQuadro
                    Case "FE", "FR", "N", "NR"
                        dtr.Item("sp_pariva") = NTSCStr(dtrR("sp_pariva"))
                    Case Else
                        dtr.Item("sp_pariva") = NTSCStr(dtrT("spt_pariva"))
                End Select

                Select Case strQuadro
                    Case "FE", "NE", "DF"
                        dtr.Item("sp_codfis") = NTSCStr(dtrR("sp_codfis"))
                    Case Else
                        dtr.Item("sp_codfis") = NTSCStr(dtrT("spt_codfis"))
                End Select

                dtr.Item("sp_cognome") = NTSCStr(dtrT("spt_cognome"))
                dtr.Item("sp_nome") = NTSCStr(dtrT("spt_nome"))
                dtr.Item("sp_ragsoc") = NTSCStr(dtrT("spt_ragsoc"))
                ' The birth date is set only when the header has non-blank text. Otherwise the
                ' column keeps the value it received when the row was added.
                If NTSCStr(dtrT("spt_datnasc")).Trim <> "" Then dtr.Item("sp_datanasc") = NTSCDate(dtrT("spt_datnasc"))
                dtr.Item("sp_comuest") = NTSCStr(dtrT("spt_comuest"))
                dtr.Item("sp_provest") = NTSCStr(dtrT("spt_provest"))
                dtr.Item("sp_statestnasc") = NTSCInt(dtrT("spt_statestnasc"))

                dtr.Item("sp_cittest") = NTSCStr(dtrT("spt_cittest"))
                dtr.Item("sp_statest") = NTSCInt(dtrT("spt_statest"))
                dtr.Item("sp_indirest") = NTSCStr(dtrT("spt_indirest"))
                dtr.Item("sp_idiva") = NTSCStr(dtrT("spt_idiva"))

                ' Document and registration dates are copied as strings, and a blank value leaves
                ' the column untouched. The update branch writes DBNull explicitly instead.
                If NTSCStr(dtrR("sp_datdoc")).Trim <> "" Then dtr.Item("sp_datdoc") = NTSCStr(dtrR("sp_datdoc"))
                If NTSCStr(dtrR("sp_datreg")).Trim <> "" Then dtr.Item("sp_datreg") = NTSCStr(dtrR("sp_datreg"))

                dtr.Item("sp_alfdoc") = NTSCStr(dtrR("sp_alfdoc"))
                dtr.Item("sp_numdoc") = NTSCInt(dtrR("sp_numdoc"))
                dtr.Item("sp_nolleas") = NTSCStr(dtrR("sp_nolleas"))
                dtr.Item("sp_ivanonesp") = NTSCStr(dtrR("sp_ivanonesp"))
                dtr.Item("sp_revcharge") = NTSCStr(dtrR("sp_revcharge"))
                dtr.Item("sp_autfatt") = NTSCStr(dtrR("sp_autfatt"))

                dtr.Item("sp_imponibatt") = NTSCDec(dtrR("sp_imponibatt"))
                dtr.Item("sp_impostaatt") = NTSCDec(dtrR("sp_impostaatt"))
                dtr.Item("sp_ivanonespatt") = NTSCDec(dtrR("sp_ivanonespatt"))

                dtr.Item("sp_impserv") = NTSCDec(dtrR("sp_impserv"))
                dtr.Item("sp_imponibvaratt") = NTSCDec(dtrR("sp_imponibvaratt"))
                dtr.Item("sp_impvaratt") = NTSCDec(dtrR("sp_impvaratt"))

                dtr.Item("sp_imponibpass") = NTSCDec(dtrR("sp_imponibpass"))
                dtr.Item("sp_impostapass") = NTSCDec(dtrR("sp_impostapass"))

                dtr.Item("sp_ivanonesppass") = NTSCDec(dtrR("sp_ivanonesppass"))

                dtr.Item("sp_imponibvarpass") = NTSCDec(dtrR("sp_imponibvarpass"))
                dtr.Item("sp_impvarpass") = NTSCDec(dtrR("sp_impvarpass"))

                dtr.Item("sp_tipopbl") = NTSCStr(dtrR("sp_tipopbl"))
                ' sp_numregpn is always reset to 0 for a new row and is never copied from dtrR.
                ' The update branch does not touch it at all.
                If NTSCStr(dtrR("sp_datregpn")).Trim <> "" Then dtr.Item("sp_datregpn") = NTSCDate(dtrR("sp_datregpn")) Else dtr.Item("sp_datregpn") = System.DBNull.Value
                dtr.Item("sp_numregpn") = 0

                ' When the header's spt_picfok is blank, the value falls back to "S".
                dtr.Item("sp_picfok") = IIf(NTSCStr(dtrT("spt_picfok")).Trim <> "", NTSCStr(dtrT("spt_picfok")), "S").ToString

                dtr.Item("sp_insmanuale") = NTSCStr(dtrR("sp_insmanuale"))
                dtr.Item("sp_opattiveman") = NTSCInt(dtrR("sp_opattiveman"))
                dtr.Item("sp_oppassiveman") = NTSCInt(dtrR("sp_oppassiveman"))

                dtr.Item("sp_riepilogativo") = NTSCStr(dtrR("sp_riepilogativo"))

            Else

                ' This branch handles every row state other than Added, including Unchanged. If no
                ' row carries the number, indexing the empty result raises an exception, which the
                ' Catch block reports.
                dtrRowsFound = dsShared.Tables("SPRIGHE").Select("sp_progr = " & NTSCInt(dtrR("sp_progr")))

                Dim dtr As DataRow
                dtr = dtrRowsFound(0)

                ' Only the fields listed here are refreshed. Company, run id, section,
                ' counterparty id, names, birth and foreign-address data keep the values copied
                ' when the row was created, even if the header has changed since.
                dtr.Item("sp_conto") = NTSCInt(dtrR("sp_conto"))
                Select Case strQuadro
                    Case "FE", "FR", "N", "NR"
                        dtr.Item("sp_pariva") = NTSCStr(dtrR("sp_pariva"))
                    Case Else
                        dtr.Item("sp_pariva") = NTSCStr(dtrT("spt_pariva"))
                End Select

                Select Case strQuadro
                    Case "FE", "NE", "DF"
                        dtr.Item("sp_codfis") = NTSCStr(dtrR("sp_codfis"))
                    Case Else
                        dtr.Item("sp_codfis") = NTSCStr(dtrT("spt_codfis"))
                End Select

                dtr.Item("sp_tipmov") = NTSCStr(dtrR("sp_tipmov"))
                dtr.Item("sp_tipdoc") = NTSCStr(dtrR("sp_tipdoc"))
                ' A blank date becomes DBNull here, so clearing a date in the edited row clears it
                ' in the stored row too.
                If NTSCStr(dtrR("sp_datdoc")).Trim = "" Then
                    dtr.Item("sp_datdoc") = System.DBNull.Value
                Else
                    dtr.Item("sp_datdoc") = NTSCStr(dtrR("sp_datdoc"))
                End If
                If NTSCStr(dtrR("sp_datreg")).Trim = "" Then
                    dtr.Item("sp_datreg") = System.DBNull.Value
                Else
                    dtr.Item("sp_datreg") = NTSCStr(dtrR("sp_datreg"))
                End If
                dtr.Item("sp_alfdoc") = NTSCStr(dtrR("sp_alfdoc"))
                dtr.Item("sp_numdoc") = NTSCInt(dtrR("sp_numdoc"))
                dtr.Item("sp_ivanonesp") = NTSCStr(dtrR("sp_ivanonesp"))
                dtr.Item("sp_revcharge") = NTSCStr(dtrR("sp_revcharge"))
                dtr.Item("sp_autfatt") = NTSCStr(dtrR("sp_autfatt"))
                dtr.Item("sp_nolleas") = NTSCStr(dtrR("sp_nolleas"))
                dtr.Item("sp_imponibatt") = NTSCDec(dtrR("sp_imponibatt"))
                dtr.Item("sp_impostaatt") = NTSCDec(dtrR("sp_impostaatt"))
                dtr.Item("sp_ivanonespatt") = NTSCDec(dtrR("sp_ivanonespatt"))
                dtr.Item("sp_impserv") = NTSCDec(dtrR("sp_impserv"))
                dtr.Item("sp_imponibvaratt") = NTSCDec(dtrR("sp_imponibvaratt"))
                dtr.Item("sp_impvaratt") = NTSCDec(dtrR("sp_impvaratt"))
                dtr.Item("sp_imponibpass") = NTSCDec(dtrR("sp_imponibpass"))
                dtr.Item("sp_impostapass") = NTSCDec(dtrR("sp_impostapass"))
                dtr.Item("sp_ivanonesppass") = NTSCDec(dtrR("sp_ivanonesppass"))
                dtr.Item("sp_imponibvarpass") = NTSCDec(dtrR("sp_imponibvarpass"))
                dtr.Item("sp_impvarpass") = NTSCDec(dtrR("sp_impvarpass"))
                dtr.Item("sp_tipopbl") = NTSCStr(dtrR("sp_tipopbl"))
                dtr.Item("sp_insmanuale") = NTSCStr(dtrR("sp_insmanuale"))
                dtr.Item("sp_opattiveman") = NTSCInt(dtrR("sp_opattiveman"))
                dtr.Item("sp_oppassiveman") = NTSCInt(dtrR("sp_oppassiveman"))
                dtr.Item("sp_riepilogativo") = NTSCStr(dtrR("sp_riepilogativo"))

            End If

            ' After a row switches to summary, every SPRIGHE row with the same sp_quadro and
            ' sp_idencf (compared case-insensitively, and including the row just saved) is marked
            ' "S". The keys come from dtrR, not from strQuadro.
            If bAggiornaRiepilogativo Then
                For i = 0 To dsShared.Tables("SPRIGHE").Rows.Count - 1
                    With dsShared.Tables("SPRIGHE").Rows(i)
                        If NTSCStr(.Item("sp_quadro")).ToLower = NTSCStr(dtrR("sp_quadro")).ToLower And _
                           NTSCStr(.Item("sp_idencf")).ToLower = NTSCStr(dtrR("sp_idencf")).ToLower Then
                            .Item("sp_riepilogativo") = "S"
                        End If
                    End With
                Next
            End If

            ' AcceptChanges commits every pending change in dsShared and sets all its rows back to
            ' Unchanged.
            dsShared.AcceptChanges()
            bRigheHasChanges = False

            Return True

        Catch ex As Exception
            ' GestErrorCallThrow decides whether the formatted error is thrown to the caller as an
            ' NTSException or raised as a remote event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Database defaults are loaded first, so that every assignment after that call overrides the
    ''' value read from the database for its column.
    ''' </summary>
    Public Overridable Sub RigheSetDefaultValue(ByRef ds As DataSet)
        Dim strDescr As String = ""

        Try
            oCldSpes.SetTableDefaultValueFromDB("SPRIGHE", ds)
            With ds.Tables("SPRIGHE")
                .Columns("sp_quadro").DefaultValue = strQuadro
                .Columns("sp_conto").DefaultValue = lConto
                .Columns("sp_pariva").DefaultValue = strParivaTest
                .Columns("sp_codfis").DefaultValue = strCodfisTest
                .Columns("sp_picfok").DefaultValue = strPicfokTest
                ' The description default is looked up only for a positive account. It is set only
                ' when ValCodiceDb returns True, using the text the lookup leaves in strDescr.
                If lConto > 0 Then
                    If oCldSpes.ValCodiceDb(NTSCStr(lConto), strDittaCorrente, "ANAGRA", "N", strDescr) Then .Columns("xx_descr1").DefaultValue = strDescr
                End If
                ' The remaining defaults are fixed: sp_tipmov "A", sp_tipdoc "F", the Y/N flags
                ' "N", all amounts and counters 0, and sp_nolleas and sp_tipopbl a single space.
                .Columns("sp_tipmov").DefaultValue = "A"
                .Columns("sp_tipdoc").DefaultValue = "F"
                .Columns("sp_numdoc").DefaultValue = 0
                .Columns("sp_nolleas").DefaultValue = " "
                .Columns("sp_ivanonesp").DefaultValue = "N"
                .Columns("sp_revcharge").DefaultValue = "N"
                .Columns("sp_autfatt").DefaultValue = "N"
                .Columns("sp_imponibatt").DefaultValue = 0
                .Columns("sp_impostaatt").DefaultValue = 0
                .Columns("sp_ivanonespatt").DefaultValue = 0
                .Columns("sp_impserv").DefaultValue = 0
                .Columns("sp_imponibvaratt").DefaultValue = 0
                .Columns("sp_impvaratt").DefaultValue = 0
                .Columns("sp_imponibpass").DefaultValue = 0
                .Columns("sp_impostapass").DefaultValue = 0
                .Columns("sp_ivanonesppass").DefaultValue = 0
                .Columns("sp_imponibvarpass").DefaultValue = 0
                .Columns("sp_impvarpass").DefaultValue = 0
                .Columns("sp_tipopbl").DefaultValue = " "
                .Columns("sp_numregpn").DefaultValue = 0
                ' New rows start with sp_insmanuale "S" and sp_riepilogativo "N". Because a new
                ' row is never in the Modified state, the summary propagation in RigheSalva runs
                ' only when a later edit of an existing row switches it to "S".
                .Columns("sp_insmanuale").DefaultValue = "S"
                .Columns("sp_opattiveman").DefaultValue = 0
                .Columns("sp_oppassiveman").DefaultValue = 0
                .Columns("sp_riepilogativo").DefaultValue = "N"
            End With
        Catch ex As Exception
            ' Errors are handled the same way as in RigheSalva: thrown as an NTSException, or
            ' reported through a remote event so the sub simply returns.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

#End Region

End Class
