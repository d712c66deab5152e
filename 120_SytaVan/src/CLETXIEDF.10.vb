' Holds business-side logic for withholding-tax ("ritenute") rows and export options. It checks a
' withholding row before the form closes and recalculates the amounts that depend on the field the
' user just left. It also checks whether a ledger movement matches open withholding invoice
' balances, clears the missing-due-date error on the rows of one registration in the shared PRINOT
' table, and loads settings into class fields. Reads and lookups go through oCldIedf, and messages
' reach the caller through ThrowRemoteEvent. In every method an exception is either rethrown as
' NTSException, when GestErrorCallThrow is set, or raised as a remote event. After a remote event
' a Boolean method falls through to its default False.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports metodi=SytaVan.CLN__STD

Partial Public Class CLETXIEDF
    Inherits CLE__BASE

#Region " Data Class "

#End Region

#Region " Ritenute / Enasarco "

    ''' <summary>
    ''' When bRitenutIsFattura is set, the cause code and the tribute code must both be filled. The
    ''' first missing one raises its message and returns False, and the row's pending edits are left
    ''' in place. Otherwise AcceptChanges commits the edits, so the row's RowState becomes Unchanged
    ''' and later change tracking no longer sees them.
    ''' </summary>
    Public Overridable Function frmPeftTestPreUnload(ByRef dtrIn As DataRow) As Boolean
        Try
            If bRitenutIsFattura Then
                If metodi.NTSCInt(dtrIn.Item("rt_codtpco")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128160950197820318, "La causale è un campo obbligatorio. Impostarla prima di salvare")))
                    Return False
                End If
                If dtrIn.Item("rt_7cdtri").ToString.Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128160949505745284, "Il Codice tributo è un campo obbligatorio. Impostarlo prima di salvare")))
                    Return False
                End If
            Else
            End If
            dtrIn.AcceptChanges()
            Return True
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Passes the current company and the progressive number to the data layer and returns its
    ''' text. If an exception is reported as a remote event instead of rethrown, it returns an empty
    ''' string.
    ''' </summary>
    Public Overridable Function RitenuteGetMgsboxPagamentiAssociati(ByVal lProgr As Integer) As String
        Try
            Return oCldIedf.RitenuteGetMgsboxPagamentiAssociati(strDittaCorrente, lProgr)
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' nFieldLostFocus says which field was edited, and only the fields calculated after it are
    ''' recomputed, so a smaller number recomputes more. For example, with totfat 1220, iva 0,
    ''' nonsogg 0, alicom 22, percomp 80 and perrite 20, the code gives nonsoggiva 220, compens
    ''' 1000, quopro 200, nettoimp 800 and ritenut 160. Rounding uses the decimals returned by
    ''' TrovaNdec(0).
    ''' </summary>
    Public Overridable Function RitenuteCalcolaTotali(ByRef dtrRitenut As DataRow, ByVal nFieldLostFocus As Integer) As Boolean
        Dim dRata As Decimal = 0
        Try
            With dtrRitenut

                ' Values above 4 keep the stored compens, quopro and nonsoggiva. A value of 4
                ' means nonsoggiva itself was edited, so the typed value is kept and only the
                ' amounts derived from it are recomputed.
                If nFieldLostFocus <= 4 Then
                    ' Takes out the part of the taxable base that alicom represents on a gross
                    ' figure, as base * a / (100 + a), for example 1220 * 22 / 122 = 220. This
                    ' value is not rounded.
                    If nFieldLostFocus <> 4 Then .Item("rt_nonsoggiva") = (metodi.NTSCDec(.Item("rt_7totfat")) - metodi.NTSCDec(.Item("rt_iva")) - metodi.NTSCDec(.Item("rt_nonsogg"))) * metodi.NTSCDec(.Item("rt_7alicom")) / (100 + metodi.NTSCDec(.Item("rt_7alicom")))
                    .Item("rt_7quopro") = metodi.ArrDbl((metodi.NTSCDec(.Item("rt_7totfat")) - metodi.NTSCDec(.Item("rt_iva")) - metodi.NTSCDec(.Item("rt_nonsogg")) - metodi.NTSCDec(.Item("rt_nonsoggiva"))) * (100 - metodi.NTSCDec(.Item("rt_percomp"))) / 100, oCldIedf.TrovaNdec(0))
                    .Item("rt_compens") = metodi.ArrDbl(metodi.NTSCDec(.Item("rt_7totfat")) - metodi.NTSCDec(.Item("rt_iva")) - metodi.NTSCDec(.Item("rt_nonsogg")) - metodi.NTSCDec(.Item("rt_nonsoggiva")), oCldIedf.TrovaNdec(0))
                End If
                ' A negative compens raises a warning and skips every dependent recalculation,
                ' including rt_totdoc. The function still returns True.
                If metodi.NTSCDec(.Item("rt_compens")) < 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128160304722566108, "Attenzione il compenso non può avere valore negativo.")))
                Else
                    If nFieldLostFocus < 7 Then .Item("xx_nettoimp") = metodi.NTSCDec(.Item("rt_compens")) - metodi.NTSCDec(.Item("rt_7quopro"))
                    If nFieldLostFocus < 8 Then .Item("rt_ritenut") = metodi.ArrDbl(metodi.NTSCDec(.Item("xx_nettoimp")) * metodi.NTSCDec(.Item("rt_perrite")) / 100, oCldIedf.TrovaNdec(0))
                    ' Both withholding shares start from the same rate of compens, dRata. At
                    ' nFieldLostFocus 10 only the percipient share below is recomputed, and the
                    ' company share keeps its stored value.
                    If nFieldLostFocus < 10 Then
                        dRata = metodi.ArrDbl(metodi.NTSCDec(.Item("rt_prpercomp")) * metodi.NTSCDec(.Item("rt_compens")) / 100, oCldIedf.TrovaNdec(0))
                        .Item("rt_prritenutdit") = metodi.ArrDbl(dRata * metodi.NTSCDec(.Item("rt_prperritedit")) / 100, oCldIedf.TrovaNdec(0))
                    End If
                    If nFieldLostFocus < 11 Then
                        dRata = metodi.ArrDbl(metodi.NTSCDec(.Item("rt_prpercomp")) * metodi.NTSCDec(.Item("rt_compens")) / 100, oCldIedf.TrovaNdec(0))
                        .Item("rt_prritenutper") = metodi.ArrDbl(dRata * metodi.NTSCDec(.Item("rt_prperriteper")) / 100, oCldIedf.TrovaNdec(0))
                    End If
                    ' Only the percipient share rt_prritenutper is subtracted from the document
                    ' total. rt_prritenutdit does not enter it. In the example above, with no
                    ' other social security amount, the total is 1000 + 220 - 160 -
                    ' rt_prritenutper.
                    .Item("rt_totdoc") = metodi.ArrDbl(metodi.NTSCDec(.Item("rt_compens")) + metodi.NTSCDec(.Item("rt_nonsogg")) - metodi.NTSCDec(.Item("rt_altriprev")) + metodi.NTSCDec(.Item("rt_iva")) - metodi.NTSCDec(.Item("rt_ritenut")) - metodi.NTSCDec(.Item("rt_prritenutper")) + metodi.NTSCDec(.Item("rt_nonsoggiva")), oCldIedf.TrovaNdec(0))
                End If
            End With
            Return True
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the account has a percipient code, its ANAGRA row exists with an_tipo
    ''' other than "S", and the balance lookup succeeds with at least one row in SALDI. In every
    ''' other case it falls through to False.
    ''' </summary>
    Public Overridable Function ControllaSeNotula(ByVal lConto As Integer, ByVal strDatreg As String, ByVal lNumeroReg As Integer, ByVal nRiga As Integer, ByVal strSegno As String, ByVal dImporto As Decimal) As Boolean
        Dim lCodPercipiente As Integer = 0
        Dim dtbAnagra As New DataTable
        Dim strTipoAnagra As String = ""
        Try
            ' Bit 512 of the company's extension-module flags decides the Boolean passed to the
            ' percipient lookup.
            If (Me.ModuliExtDittaDitt(strDittaCorrente) And 512) <> 0 Then
                lCodPercipiente = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, True, lConto, Nothing)
            Else
                lCodPercipiente = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, False, lConto, Nothing)
            End If
            If lCodPercipiente <> 0 Then
                If oCldIedf.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", "", dtbAnagra, "", "", "") AndAlso Not dtbAnagra Is Nothing AndAlso dtbAnagra.Rows.Count > 0 Then
                    strTipoAnagra = dtbAnagra.Rows(0).Item("an_tipo").ToString
                    If strTipoAnagra <> "S" Then
                        ' Any SALDI table left by an earlier call is dropped first. The row count
                        ' checked below then comes only from this lookup.
                        If dsShared.Tables.Contains("SALDI") Then
                            dsShared.Tables("SALDI").Clear()
                            dsShared.Tables.Remove("SALDI")
                        End If
                        ' an_tipo "C" passes True to the balance lookup, and any other non-"S"
                        ' type passes False.
                        If oCldIedf.GetSaldiFattureRitenute(strDittaCorrente, lCodPercipiente, strSegno, dsShared, dImporto, strDatreg, lNumeroReg, nRiga, IIf(strTipoAnagra = "C", True, False), False, False) AndAlso dsShared.Tables.Contains("SALDI") AndAlso dsShared.Tables("SALDI").Rows.Count > 0 Then
                            Return True
                        End If
                    End If
                End If
            End If
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Works on every PRINOT row that has the same registration date and number as dtrRiga. Rows
    ''' whose error is exactly "errore - scadenza non rilevata" are cut down to "errore - " and
    ''' marked for due-date creation with xx_creascadenza "S".
    ''' </summary>
    Public Overridable Function CreaScadenzaFittizia(ByRef dtrRiga As DataRow) As Boolean
        Dim dtrScadenzaFittizia As DataRow
        Dim dtrAux As DataRow
        Try
            Dim drPreNotaDaAgg() As DataRow = dsShared.Tables("PRINOT").Select("pn_datreg=" & metodi.CDataSQL(metodi.NTSCDate(dtrRiga.Item("pn_datreg"))) & " AND pn_numreg=" & metodi.NTSCInt(dtrRiga.Item("pn_numreg")), "")
            For nCont As Integer = 0 To drPreNotaDaAgg.Length - 1
                dtrAux = drPreNotaDaAgg(nCont)
                If dtrAux.Item("xx_errore").ToString = "errore - scadenza non rilevata" Then
                    dtrAux.Item("xx_errore") = "errore - "
                    dtrAux.Item("xx_creascadenza") = "S"
                End If
            Next
            ' The error text is cleared only when every row of the registration now reads exactly
            ' "errore - ". For example, if 2 of 3 rows were flagged and the third has no error,
            ' the counts are 3 and 2 and nothing is cleared. A row carrying a different error also
            ' blocks the clearing.
            If dsShared.Tables("PRINOT").Select("pn_datreg=" & metodi.CDataSQL(metodi.NTSCDate(dtrRiga.Item("pn_datreg"))) & " AND pn_numreg=" & metodi.NTSCInt(dtrRiga.Item("pn_numreg")), "").Length = dsShared.Tables("PRINOT").Select("xx_errore = 'errore - ' AND pn_datreg=" & metodi.CDataSQL(metodi.NTSCDate(dtrRiga.Item("pn_datreg"))) & " AND pn_numreg=" & metodi.NTSCInt(dtrRiga.Item("pn_numreg")), "").Length Then
                For Each dtrScadenzaFittizia In dsShared.Tables("PRINOT").Select("pn_datreg=" & metodi.CDataSQL(metodi.NTSCDate(dtrRiga.Item("pn_datreg"))) & " AND pn_numreg=" & metodi.NTSCInt(dtrRiga.Item("pn_numreg")), "")
                    dtrScadenzaFittizia.Item("xx_errore") = ""
                Next
            End If
            Return True
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Loads the export options into class fields. Each account setting is checked as a code in
    ''' ANAGRA, and its an_conto is stored only when a row is found; otherwise the field stays 0.
    ''' Under Option Strict Off the Boolean flags are converted implicitly from the returned setting
    ''' text.
    ''' </summary>
    Public Overridable Function LeggiOpzioni() As Boolean
        Try
            bGestRID = oCldIedf.GetSettingBus("OPZIONI", ".", ".", "GestRID", "0", " ", "0")
            bTestAutorizzato = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", "GestAutorizzazione", "0", " ", "0")
            Dim dtbTabella As DataTable
            ' Account fields are reset before each lookup, so a failed lookup leaves 0 and not a
            ' value from an earlier call. A new DataTable for each lookup keeps the previous
            ' result's rows from being read.
            nContoAutonomi = 0
            nContoProvvigioni = 0
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoAutonomi", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoAutonomi = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            ' Only the self-employed and commission accounts fall back from the company setting to
            ' the general one stored under "."; the transit, bank and deferred-VAT accounts below
            ' are read for the company only.
            If nContoAutonomi = 0 Then
                dtbTabella = New DataTable
                If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", "ContoAutonomi", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoAutonomi = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            End If
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoProvvigioni", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoProvvigioni = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            If nContoProvvigioni = 0 Then
                dtbTabella = New DataTable
                If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", "ContoProvvigioni", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoProvvigioni = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            End If
            bGestRIDSEPA = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "GestRIDSEPA", "0", " ", "0")
            bRiportaDescrScadenSuNote = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "RiportaDescrScadenSuNote", "0", " ", "0")
            Dim strContoEff As String = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ExportAncheContoEffetti", "No", " ", "No")
            ' Only the two known values are kept; any other setting text becomes "No".
            If strContoEff = "SiTABPECG" Then
                strContoEffetti = "SiTABPECG"
            ElseIf strContoEff = "SiSCADEN" Then
                strContoEffetti = "SiSCADEN"
            Else
                strContoEffetti = "No"
            End If
            strContoEffettiNote = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ExportAncheContoEffettiNote", "", " ", "")
            nCausaleIvaEsigibilitàDifferita = metodi.NTSCInt(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "CausaleIvaEsigibilitàDifferita", "0", " ", "0"))
            nCommessaAutoCA = metodi.NTSCInt(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "CommessaAutoCA", "0", " ", "0"))
            bContoTransitoRitenute = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoTransitoRitenute", "0", " ", "0")
            nContoTransitoRitenuteAutonomi = 0
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoTransitoRitenuteAutonomi", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoTransitoRitenuteAutonomi = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            nContoTransitoRitenuteProvvigioni = 0
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoTransitoRitenuteProvvigioni", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoTransitoRitenuteProvvigioni = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            nContoBancaInso = 0
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoBancaInso", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoBancaInso = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))
            nContoStornoIvaEsigibilitaDifferita = 0
            dtbTabella = New DataTable
            If oCldIedf.ValCodiceDb(oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "ContoStornoEsigibilitaDifferita", "0", " ", "0"), strDittaCorrente, "ANAGRA", "N", "", dtbTabella, "", "", "") AndAlso Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then nContoStornoIvaEsigibilitaDifferita = metodi.NTSCInt(dtbTabella.Rows(0).Item("an_conto"))

            bEsportaNumCommessa = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", strDittaCorrente, "EsportaNumCommessa", "0", " ", "0")

            Return True
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Looks up code "1" in TABPECG and turns its tb_contreff and tb_coneff pair into an account
    ''' with TrovaContoDaContrEConto. It returns True with nConto set. If the code is not found or
    ''' gives no row, nConto is set to 0 and the result is False. When an exception is raised as a
    ''' remote event, nConto keeps the value it came in with.
    ''' </summary>
    Public Overridable Function LeggiContoEffetti(ByRef nConto As Integer) As Boolean
        Try
            Dim dtbTabella As New DataTable
            If oCldIedf.ValCodiceDb("1", strDittaCorrente, "TABPECG", "N", "", dtbTabella, "", "", "") Then
                If Not dtbTabella Is Nothing AndAlso dtbTabella.Rows.Count > 0 Then
                    nConto = oCldIedf.TrovaContoDaContrEConto(strDittaCorrente, metodi.NTSCInt(dtbTabella.Rows(0).Item("tb_contreff")), metodi.NTSCInt(dtbTabella.Rows(0).Item("tb_coneff")))
                    Return True
                End If
            End If
            nConto = 0
            Return False
        Catch exc As Exception
            If metodi.GestErrorCallThrow Then Throw New NTSException(metodi.GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", metodi.GestError(exc, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
