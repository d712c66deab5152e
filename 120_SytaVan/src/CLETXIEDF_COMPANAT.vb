' Turns one general-ledger journal row (dtrPrinot) into pairs of cost-accounting rows appended to
' dttPriana, splitting its amount across the distribution rows that GetAnacent2 returns for the
' row's account. For each distribution row it gets a number from LegNuma/AggNuma and adds two rows
' under that number: one on the distribution's analytical account and one on a counterpart account
' taken from TABPECX by side and accrual flag, with equal and opposite signed amounts. Every
' lookup goes through oCldIedf, and any failed or empty lookup ends the function with False,
' leaving rows already appended in dttPriana. Exceptions pass through GestError and are either
' rethrown or raised as a remote event.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STR
Imports System.Data.OleDb

Partial Public Class CLETXIEDF
  Inherits CLE__BASE

  '********************************************************************************
  '*** COMPILAZIONE PARTI NNANACENT2 Compute Accounts                      ***
  '********************************************************************************
  Public Overridable Function CompilaDaAnacent2(ByRef dtrPrinot As DataRow, ByRef dttPriana As DataTable) As Boolean
    Dim dtsAnaent2 As New DataTable
    Dim dtrAnaent2 As DataRow
    Dim dttTabpecx As New DataTable
    Dim dttAnagra As New DataTable
    Dim dttTabcauc As New DataTable
    Dim dttTabcaca As New DataTable
    Dim dttAnagcaDb As New DataTable


    ' Side marker, "D" or "A", fixed once from the journal row and reused for every pair.
    Dim strDarave As String = "A"
    Dim decImporto As Decimal = 0
    Dim decImportoVal As Decimal = 0
    Dim strAccperi As String
    Dim strAccperiOr As String
    Dim strAccperiCp As String
    Dim nConto As Integer = 0
    Dim nProgr As Integer
    Dim strCodcena As String
    Dim strCodcfam As String
    Dim strCoddivi As String
    Dim strCodstab As String
    Dim strCommeca As String
    Dim strCodvalu As String

    ' The result stays False unless the loop finishes, so every early Exit Function below reports
    ' failure.
    CompilaDaAnacent2 = False

    Try

      '------------------------------------------------------------------------------
      ' LOOP PRINOT Primanota Integrativa
      '------------------------------------------------------------------------------
      If Not oCldIedf.GetAnacent2(strDittaCorrente, NTSCInt(dtrPrinot("pn_conto")), dtsAnaent2) Then
        Exit Function
      End If

      ' An account with no distribution rows adds nothing and returns False.
      If dtsAnaent2.Rows.Count = 0 Then Exit Function

      'Validazione Codici in TABPECX
      If Not oCldIedf.ValCodiceDb("1", strDittaCorrente, "TABPECX", "N", , dttTabpecx) Then Exit Function
      ' The TABPECX lookup uses the fixed code "1"; its first row supplies the six counterpart
      ' account columns chosen after each distribution row.
      If dttTabpecx.Rows.Count = 0 Then Exit Function

      'Validazione Codici in ANAGRA
      If Not oCldIedf.ValCodiceDb(dtrPrinot("pn_conto").ToString(), strDittaCorrente, "ANAGRA", "N", , dttAnagra) Then Exit Function
      ' The ANAGRA row for the journal account provides an_accperi, which every distribution
      ' account must match, and an_descr1 for the counterpart row.
      If dttAnagra.Rows.Count = 0 Then Exit Function

      'Validazione Codici in TABCAUC
      If Not oCldIedf.ValCodiceDb(dtrPrinot("pn_causale").ToString(), strDittaCorrente, "TABCAUC", "N", , dttTabcauc) Then Exit Function
      ' The TABCAUC row's tb_codcacaa is validated in TABCACA next, and both are copied onto every
      ' generated row.
      If dttTabcauc.Rows.Count = 0 Then Exit Function

      'Validazione CODICI in TABCACA
      If Not oCldIedf.ValCodiceDb(dttTabcauc.Rows(0).Item("tb_codcacaa").ToString(), strDittaCorrente, "TABCACA", "N", , dttTabcaca) Then Exit Function
      If dttTabcaca.Rows.Count = 0 Then Exit Function

      'Importo
      If NTSCDec(dtrPrinot("pn_dare")) <> 0 Then
        decImporto = NTSCDec(dtrPrinot("pn_dare"))
        If NTSCInt(dtrPrinot("pn_codvalu")) <> 0 Then
          decImportoVal = NTSCDec(dtrPrinot("pn_dareval"))
        Else
          decImportoVal = 0
        End If
        strDarave = "D"
      Else
        decImporto = NTSCDec(dtrPrinot("pn_avere"))
        If NTSCInt(dtrPrinot("pn_codvalu")) <> 0 Then
          decImportoVal = NTSCDec(dtrPrinot("pn_avereval"))
        Else
          decImportoVal = 0
        End If
        strDarave = "A"
      End If

      ' These hold the rounded share computed for the analytical row, so the counterpart row
      ' reuses exactly the same amounts.
      Dim decImportoRiga As Decimal = 0
      Dim decImportoValRiga As Decimal = 0

      For Each dtrAnaent2 In dtsAnaent2.Rows
        nConto = 0

        ' Each distribution row names the analytical account that receives a percentage of the
        ' amount.
        nConto = NTSCInt(dtrAnaent2("anc2_contoca"))

        'Validazione Codici in ANAGCA
        If Not oCldIedf.ValCodiceDb(nConto.ToString, strDittaCorrente, "ANAGCA", "N", , dttAnagcaDb) Then Exit Function
        ' dttAnagcaDb first holds this distribution account. It is overwritten by the counterpart
        ' lookup further down, so everything read from it here must be used before that point.
        If dttAnagcaDb.Rows.Count = 0 Then Exit Function

        ' strAccperiOr is kept so the counterpart account can be checked against this same accrual
        ' flag later.
        strAccperiOr = NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))

        strAccperi = NTSCStr(dttAnagra.Rows(0).Item("an_accperi"))

        ' If the journal account's accrual flag differs from the distribution account's, the whole
        ' function stops with False.
        If strAccperi <> strAccperiOr Then Exit Function

        '------------------------------------------------------------------------------
        ' Increment Prinform Number
        '------------------------------------------------------------------------------
        nProgr = 0
        ' The number is read with LegNuma and then written back through AggNuma. A zero result
        ' means no number was obtained. Both rows of the pair share nProgr.
        nProgr = oCldIedf.LegNuma(strDittaCorrente, "PX", " ", 0, True)
        nProgr = oCldIedf.AggNuma(strDittaCorrente, "PX", " ", 0, nProgr, True, True)
        If nProgr = 0 Then Exit Function

        dttPriana.Rows.Add(dttPriana.NewRow)
        ' Rows are filled through the last index because the row was appended just before.
        With dttPriana.Rows(dttPriana.Rows.Count - 1)
          .Item("codditt") = strDittaCorrente
          .Item("pa2_progr") = nProgr
          .Item("pa2_rigarg") = IIf(strDarave = "D", 1, 2)
          .Item("pa2_darave") = strDarave
          .Item("pa2_idrigacontrop") = IIf(strDarave = "D", 2, 1)
          .Item("pa2_escomp") = dtrPrinot("pn_escomp")
          .Item("pa2_conto") = nConto
          .Item("xx_conto") = dttAnagcaDb.Rows(0).Item("ac_descr1")
          .Item("xx_accperi") = NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))
          .Item("xx_richcena") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcena")))
          .Item("xx_richcomm") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcomm")))
          .Item("xx_richcfam") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcfam")))
          .Item("xx_richdivi") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richdivi")))
          .Item("xx_richstab") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richstab")))
          .Item("xx_richarti") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richarti")))
          .Item("xx_richcli") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcli")))
          ' An empty unit of measure is stored as a single space.
          .Item("pa2_unmis") = IIf(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_unmis")) = "", " ", NTSCStr(dttAnagcaDb.Rows(0).Item("ac_unmis"))).ToString
          .Item("pa2_codcaca") = dttTabcauc.Rows(0).Item("tb_codcacaa")
          .Item("xx_codcaca") = dttTabcaca.Rows(0).Item("tb_descaca")

          ' Each optional dimension is copied from the distribution row only when the account's
          ' ac_rich* flag is not "N". Its description is filled only if the table lookup succeeds;
          ' otherwise the code stays without a description.
          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcena")) <> "N" Then
            .Item("pa2_codcena") = NTSCInt(dtrAnaent2("anc2_codcena"))
            strCodcena = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codcena")), strDittaCorrente, "TABCENA", "N", strCodcena) Then
              .Item("xx_codcena") = strCodcena
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcfam")) <> "N" Then
            .Item("pa2_codcfam") = NTSCStr(dtrAnaent2("anc2_codcfam"))
            strCodcfam = ""
            ' TABCFAM is validated with "S" where the other tables use "N".
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codcfam")), strDittaCorrente, "TABCFAM", "S", strCodcfam) Then
              .Item("xx_codcfam") = strCodcfam
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richdivi")) <> "N" Then
            .Item("pa2_coddivi") = NTSCInt(dtrAnaent2("anc2_coddivi"))
            strCoddivi = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_coddivi")), strDittaCorrente, "TABDIVI", "N", strCoddivi) Then
              .Item("xx_coddivi") = strCoddivi
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richstab")) <> "N" Then
            .Item("pa2_codstab") = NTSCInt(dtrAnaent2("anc2_codstab"))
            strCodstab = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codstab")), strDittaCorrente, "TABSTAB", "N", strCodstab) Then
              .Item("xx_codstab") = strCodstab
            End If
          End If

          ' The job code comes from the class field nCommessaAutoCA, not from the distribution
          ' row, and is skipped when it is zero or the account flag is "N".
          If Not (nCommessaAutoCA = 0 OrElse NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcomm")) = "N") Then
            .Item("pa2_commeca") = nCommessaAutoCA
            strCommeca = ""
            If oCldIedf.ValCodiceDb(NTSCStr(nCommessaAutoCA), strDittaCorrente, "COMMESS", "N", strCommeca) Then
              .Item("xx_commeca") = strCommeca
            End If
          End If

          .Item("pa2_quant") = 0
          .Item("pa2_quantda") = 0

          ' The share is the amount times the percentage divided by 100, rounded to TrovaNdec(0)
          ' decimals. For example, 1000 at 25 gives 250, stored as +250 on a "D" row or -250 on an
          ' "A" row, while pa2_importoda keeps the unsigned 250.
          decImportoRiga = ArrDbl((decImporto * NTSCDec(dtrAnaent2("anc2_perc"))) / 100, oCldIedf.TrovaNdec(0))
          .Item("pa2_importo") = IIf(strDarave = "D", decImportoRiga, decImportoRiga * (-1))
          .Item("pa2_importoda") = decImportoRiga

          .Item("pa2_codvalu") = dtrPrinot("pn_codvalu")
          If NTSCInt(.Item("pa2_codvalu")) <> 0 Then
            strCodvalu = ""
            If oCldIedf.ValCodiceDb(NTSCStr(.Item("pa2_codvalu")), strDittaCorrente, "TABVALU", "N", strCodvalu) Then
              .Item("xx_codvalu") = strCodvalu
            End If
          End If

          .Item("pa2_cambio") = dtrPrinot("pn_cambio")

          ' The currency share is rounded to the decimals of the row's own currency. It is zero
          ' when no currency is set, because decImportoVal was set to 0.
          decImportoValRiga = ArrDbl((decImportoVal * NTSCDec(dtrAnaent2("anc2_perc"))) / 100, oCldIedf.TrovaNdec(NTSCInt(dtrPrinot("pn_codvalu"))))
          .Item("pa2_impval") = IIf(strDarave = "D", decImportoValRiga, decImportoValRiga * (-1))
          .Item("pa2_impvalda") = decImportoValRiga

          ' Both rows of the pair are marked with origin "C" and carry the journal row's
          ' registration keys.
          .Item("pa2_origine") = "C"
          .Item("pa2_datreg") = dtrPrinot("pn_datreg")
          .Item("pa2_numreg") = dtrPrinot("pn_numreg")
          .Item("pa2_riga") = dtrPrinot("pn_riga")
          .Item("pa2_datini") = dtrPrinot("pn_datini")
          .Item("pa2_datfin") = dtrPrinot("pn_datfin")
          .Item("pa2_integr") = dtrPrinot("pn_integr")
          .Item("pa2_ultagg") = DateTime.Now
          .Item("pa2_opnome") = oApp.User.Nome

        End With

        ' The counterpart account depends on the side and the distribution account's accrual flag:
        ' "D" rows take the tb_acontocoll* columns and "A" rows take the tb_dcontocoll* columns. A
        ' flag other than N, D or S leaves nConto at 0 for the lookup below.
        nConto = 0
        If strDarave = "D" Then
          Select Case NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))
            Case "N" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocoll"))
            Case "D" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocolld"))
            Case "S" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_acontocolls"))
          End Select
        Else
          Select Case NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))
            Case "N" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocoll"))
            Case "D" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocolld"))
            Case "S" : nConto = NTSCInt(dttTabpecx.Rows(0).Item("tb_dcontocolls"))
          End Select
        End If

        'Validazione Codici in ANAGCA
        If Not oCldIedf.ValCodiceDb(nConto.ToString, strDittaCorrente, "ANAGCA", "N", , dttAnagcaDb) Then Exit Function
        ' From here on, dttAnagcaDb describes the counterpart account, not the distribution
        ' account.
        If dttAnagcaDb.Rows.Count = 0 Then Exit Function

        strAccperiCp = NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))

        ' The counterpart account must share the distribution account's accrual flag, or the
        ' function stops with False.
        If strAccperiOr <> strAccperiCp Then Exit Function

        '------------------------------------------------------------------------------
        dttPriana.Rows.Add(dttPriana.NewRow)
        ' The counterpart row takes the opposite side and the other line number of the pair, under
        ' the same nProgr.
        With dttPriana.Rows(dttPriana.Rows.Count - 1)
          .Item("codditt") = strDittaCorrente
          .Item("pa2_progr") = nProgr
          .Item("pa2_rigarg") = IIf(strDarave = "D", 2, 1)
          ' IIf returns Object, so ToString stores a plain string.
          .Item("pa2_darave") = IIf(strDarave = "D", "A", "D").ToString
          .Item("pa2_idrigacontrop") = IIf(strDarave = "D", 1, 2)
          .Item("pa2_escomp") = dtrPrinot("pn_escomp")
          .Item("pa2_conto") = nConto
          .Item("xx_conto") = dttAnagcaDb.Rows(0).Item("ac_descr1")
          .Item("xx_accperi") = NTSCStr(dttAnagcaDb.Rows(0).Item("ac_accperi"))
          .Item("xx_richcena") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcena")))
          .Item("xx_richcomm") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcomm")))
          .Item("xx_richcfam") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcfam")))
          .Item("xx_richdivi") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richdivi")))
          .Item("xx_richstab") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richstab")))
          .Item("xx_richarti") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richarti")))
          .Item("xx_richcli") = ConvertiRichiesto(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcli")))
          .Item("pa2_unmis") = IIf(NTSCStr(dttAnagcaDb.Rows(0).Item("ac_unmis")) = "", " ", NTSCStr(dttAnagcaDb.Rows(0).Item("ac_unmis"))).ToString
          .Item("pa2_codcaca") = dttTabcauc.Rows(0).Item("tb_codcacaa")
          .Item("xx_codcaca") = dttTabcaca.Rows(0).Item("tb_descaca")

          ' The dimension flags now come from the counterpart account, while the values still come
          ' from the same distribution row.
          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcena")) <> "N" Then
            .Item("pa2_codcena") = NTSCInt(dtrAnaent2("anc2_codcena"))
            strCodcena = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codcena")), strDittaCorrente, "TABCENA", "N", strCodcena) Then
              .Item("xx_codcena") = strCodcena
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcfam")) <> "N" Then
            .Item("pa2_codcfam") = NTSCStr(dtrAnaent2("anc2_codcfam"))
            strCodcfam = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codcfam")), strDittaCorrente, "TABCFAM", "S", strCodcfam) Then
              .Item("xx_codcfam") = strCodcfam
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richdivi")) <> "N" Then
            .Item("pa2_coddivi") = NTSCInt(dtrAnaent2("anc2_coddivi"))
            strCoddivi = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_coddivi")), strDittaCorrente, "TABDIVI", "N", strCoddivi) Then
              .Item("xx_coddivi") = strCoddivi
            End If
          End If

          If NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richstab")) <> "N" Then
            .Item("pa2_codstab") = NTSCInt(dtrAnaent2("anc2_codstab"))
            strCodstab = ""
            If oCldIedf.ValCodiceDb(NTSCStr(dtrAnaent2("anc2_codstab")), strDittaCorrente, "TABSTAB", "N", strCodstab) Then
              .Item("xx_codstab") = strCodstab
            End If
          End If

          If Not (nCommessaAutoCA = 0 OrElse NTSCStr(dttAnagcaDb.Rows(0).Item("ac_richcomm")) = "N") Then
            .Item("pa2_commeca") = nCommessaAutoCA
            strCommeca = ""
            If oCldIedf.ValCodiceDb(NTSCStr(nCommessaAutoCA), strDittaCorrente, "COMMESS", "N", strCommeca) Then
              .Item("xx_commeca") = strCommeca
            End If
          End If

          .Item("pa2_quant") = 0
          .Item("pa2_quantda") = 0

          ' The signs are inverted relative to the first row, so each pair nets to zero. For
          ' example, a "D" share of 250 gives +250 on the analytical account and -250 here.
          .Item("pa2_importo") = IIf(strDarave = "D", decImportoRiga * (-1), decImportoRiga)
          .Item("pa2_importoda") = decImportoRiga

          .Item("pa2_codvalu") = dtrPrinot("pn_codvalu")
          If NTSCInt(.Item("pa2_codvalu")) <> 0 Then
            strCodvalu = ""
            If oCldIedf.ValCodiceDb(NTSCStr(.Item("pa2_codvalu")), strDittaCorrente, "TABVALU", "N", strCodvalu) Then
              .Item("xx_codvalu") = strCodvalu
            End If
          End If

          .Item("pa2_cambio") = dtrPrinot("pn_cambio")
          ' The currency amounts follow the same inverted sign so the currency side of the pair
          ' also balances.
          .Item("pa2_impval") = IIf(strDarave = "D", decImportoValRiga * (-1), decImportoValRiga)
          .Item("pa2_impvalda") = decImportoValRiga
          .Item("pa2_origine") = "C"
          .Item("pa2_datreg") = dtrPrinot("pn_datreg")
          .Item("pa2_numreg") = dtrPrinot("pn_numreg")
          .Item("pa2_riga") = dtrPrinot("pn_riga")
          .Item("pa2_datini") = dtrPrinot("pn_datini")
          .Item("pa2_datfin") = dtrPrinot("pn_datfin")
          .Item("pa2_integr") = dtrPrinot("pn_integr")
          ' Only the counterpart row records the originating general-ledger account and its
          ' description.
          .Item("pa2_contocg") = dtrPrinot("pn_conto")
          .Item("xx_contocg") = dttAnagra.Rows(0).Item("an_descr1")
          .Item("pa2_ultagg") = DateTime.Now
          .Item("pa2_opnome") = oApp.User.Nome
        End With

      Next

      ' True is reached only after every distribution row has produced both of its rows.
      CompilaDaAnacent2 = True

    Catch ex As Exception

      ' GestErrorCallThrow chooses between throwing an NTSException and raising the formatted
      ' error as a remote event. In both cases the function returns without True.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If

    End Try

  End Function

End Class
