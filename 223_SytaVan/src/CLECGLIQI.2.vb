' Business-layer wrappers for VAT settlement (liquidazione IVA) work, each handing its call to the
' oCldLiqi data object and sending any exception through GestError. AggTablipe does the real work:
' it loads or builds the tablipe summary row for the current company, year, period and activity,
' and compares the stored totals with the recalculated ones. It then writes the new totals, the
' payment details and bank data, and saves the row through AggiornaTablipe. Its inputs come mostly
' from class fields such as strDitta, nAnno, nPeriodo, nLcodatti and the d* totals, not from its
' parameters, so those fields must be filled before it is called.
Option Strict Off
Option Explicit On

Imports System.Math
Imports BEBaseType

Partial Public Class CLECGLIQI
	Inherits CLE__BASN

	
	''' <summary>
	''' Returns what oCldLiqi.TTLiqusatHasRecord reports for the company, key and year; if the error
	''' is raised as a remote event instead of thrown, nothing is assigned and the result is False.
	''' </summary>
	Public Overridable Function TTLiqusatHasRecord(ByVal strDitta As String, ByVal lIITtliqusat As Integer, ByVal nAnno As Integer) As Boolean
		Try
			TTLiqusatHasRecord = oCldLiqi.TTLiqusatHasRecord(strDitta, lIITtliqusat, nAnno)
		Catch Err As Exception
			' GestErrorCallThrow chooses between throwing an NTSException and raising a remote
			' event; on the event path the function ends normally with its default value.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
			End If
		End Try
	End Function
	
	''' <summary>
	''' Asks the data layer whether VAT movements exist between the two registration dates for the
	''' given strPnint and year; on a non-throwing error it yields False.
	''' </summary>
	Public Overridable Function MovivaHasRecord(ByVal strDitta As String, ByVal strDatRegIni As String, ByVal strDatRegFin As String, ByVal strPnint As String, ByVal nAnno As Integer) As Boolean
		Try
			MovivaHasRecord = oCldLiqi.MovivaHasRecord(strDitta, strDatRegIni, strDatRegFin, strPnint, nAnno)
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
			End If
		End Try
	End Function
	
	''' <summary>
	''' Passes the printed page count for the report filter and year to the data layer so page
	''' numbering can be updated; the Boolean comes straight from oCldLiqi.
	''' </summary>
	Public Overridable Function AggiornaNumerazionePagine(ByVal strDitta As String, ByVal strWhereprintreport As String, ByVal nAnno As Integer, ByVal nRegwhereprintreport As Integer, ByVal lnPagineStampate As Integer) As Boolean
		Try
			AggiornaNumerazionePagine = oCldLiqi.AggiornaNumerazionePagine(strDitta, strWhereprintreport, nAnno, nRegwhereprintreport, lnPagineStampate)
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
			End If
		End Try
    End Function

	''' <summary>
	''' Writes an activity-log entry under the fixed program code BSCGLIQI; unlike the other
	''' wrappers it always rethrows and passes the log text to GestError, so the message appears in
	''' the error.
	''' </summary>
	Public Overridable Function ScriviActLog(ByVal strDitta As String, ByVal strDesogglog As String) As Boolean
		
		Try
			CType(oCldLiqi, CLD__BASE).ScriviActLog(strDitta, "BSCGLIQI", "BSCGLIQI", "", "", "M", "E", strDesogglog, False)
			
			ScriviActLog = True
		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strDesogglog, oApp.InfoError))
		End Try
	End Function
	
	Public Overridable Function AggTablipe(ByVal bTablipeAttZero As Boolean, _
            ByVal bUltimaLiqui As Boolean, ByVal dAlipVersimpo As Decimal, _
            ByVal strAlipVersdata As String, ByVal strAlipVersazcr As String, _
            ByVal lAlipVersdipe As Integer, _
            ByVal lAlipVersazie As Integer,
            ByVal bShowFinalForm As Boolean) As Boolean


        Dim bInsTablipe As Boolean = False
        Dim dsTablipe, dsAbicab, dsAzienda As DataTable
        Dim strMsg As String

        ' nelper is the period used as tb_lipemese; the value 14 triggers the corrispettivi
        ' difference calculation further down.
        Dim nelper As Integer = nPeriodo
        strMsg = ""

        dsTablipe = New DataTable
        dsAzienda = New DataTable
        dsAbicab = New DataTable
        Try
            ' When no stored row is found, a row is built in memory with zero totals and
            ' bInsTablipe is set; those zeros then act as the previous values in the comparison
            ' below.
            If Not oCldLiqi.GetDATIPerAggiornamentoFromTablipe(strDitta, nAnno, nPeriodo, nLcodatti, bTablipeAttZero, strMentriinput, strMentri, dsTablipe) Then
                bInsTablipe = True

                dsTablipe.Rows.Add(dsTablipe.NewRow)
                With dsTablipe.Rows(dsTablipe.Rows.Count - 1)
                    .Item("codditt") = strDitta
                    .Item("tb_lipeanno") = nAnno
                    .Item("tb_lipemese") = nelper
                    .Item("tb_lipecodatti") = nLcodatti
                    ' With bTablipeAttZero the periodicity typed as input is stored instead of the
                    ' computed one.
                    .Item("tb_lpmentri") = IIf(bTablipeAttZero, strMentriinput, strMentri).ToString
                    .Item("tb_totivadov") = 0
                    .Item("tb_ivaautoue") = 0
                    .Item("tb_totivaded") = 0
                    .Item("tb_ivadavers") = 0
                    .Item("tb_ivaacredi") = 0
                    .Item("tb_darielab") = "S"
                End With
                ' AcceptChanges leaves the new row Unchanged, so the fact that it is new is
                ' carried only by bInsTablipe.
                dsTablipe.AcceptChanges()
            End If

            ' The warning fires only if at least one of five stored totals differs from the
            ' recalculated one, this is not the last liquidation, and nLcodatti is zero or
            ' negative; tb_crepreccomp is shown in the message but not compared. Example: stored
            ' IVA dovuta 1,000.00 against a recalculated 1,000.50 gives the warning.
            With dsTablipe.Rows(0)
                ' 20160216
                If (NTSCDec(.Item("tb_totivadov")) <> dTotIvadov Or NTSCDec(.Item("tb_totivaded")) <> dTotivaded Or NTSCDec(.Item("tb_ivadavers")) <> dSaldoiva Or NTSCDec(.Item("tb_ivaacredi")) <> dCrediva Or NTSCDec(.Item("tb_ivaautoue")) <> dTotIvasplit) _
                    And Not bUltimaLiqui And nLcodatti <= 0 Then

                    strMsg = "ATTENZIONE: la liquidazione " & nLcodatti & " relativa al perido " & nelper & "/" & nAnno & " con periodicità " & IIf(bTablipeAttZero, strMentriinput, strMentri).ToString & " è variata rispetto a quella che era stata memorizzata in precedenza:" & vbCrLf _
                     & "IVA dovuta     precedente: " & Format(NTSCDec(.Item("tb_totivadov")), "#,##0.00") _
                     & " - IVA dovuta ricalcolata    : " & Format(dTotIvadov, "#,##0.00") & vbCrLf _
                     & "IVA split payment preced.: " & Format(NTSCDec(.Item("tb_ivaautoue")), "#,##0.00") _
                     & " - IVA split payment rical.  : " & Format(dTotIvasplit, "#,##0.00") & vbCrLf _
                     & "IVA detraibile precedente: " & Format(NTSCDec(.Item("tb_totivaded")), "#,##0.00") _
                     & " - IVA detraibile ricalcolata: " & Format(dTotivaded, "#,##0.00") & vbCrLf _
                     & "Cred. comp. usato preced.: " & Format(NTSCDec(.Item("tb_crepreccomp")), "#,##0.00") _
                     & " - Cred. comp. usato ricalc. : " & Format(dCrcompus, "#,##0.00") & vbCrLf _
                     & "IVA da versare precedente: " & Format(NTSCDec(.Item("tb_ivadavers")), "#,##0.00") _
                     & " - IVA da versare ricalcolata: " & Format(dSaldoiva, "#,##0.00") & vbCrLf _
                     & "IVA a credito  precedente: " & Format(NTSCDec(.Item("tb_ivaacredi")), "#,##0.00") _
                     & " - IVA a credito ricalcolata : " & Format(dCrediva, "#,##0.00")

                    LogWrite(strMsg, True)

                    ' With the final form shown, processing stops here and returns False before
                    ' anything is saved; otherwise the warning is only logged and the stored
                    ' totals are overwritten below.
                    If bShowFinalForm Then
                        LogWrite("Rielaborare la liquidazione suddetta e tutte quelle successive. Elaborazione interrotta", True)
                        Return False
                    End If
                Else
                    ' The summary line is built only for activity 0 and logged only on the last
                    ' liquidation. IVA DA VERSARE shows the negated credit when dCrediva is
                    ' non-zero, so dCrediva = -250 prints 250.00; otherwise it prints dSaldoiva.
                    If nLcodatti = 0 Then
                        strMsg = "Debito: " & Format(dTotIvadov, "#,##0.00") & ", Credito: " & Format(dTotivaded, "#,##0.00") _
                        & ", RISULTATO:" & Format(dTotIvadov - dTotivaded, "#,##0.00") _
                        & ", Cred.comp.usato: " & Format(dCrcompus, "#,##0.00") & ", Cred.prec: " & Format(dCredebpre, "#,##0.00") _
                        & ", IVA DA VERSARE: " & Format(IIf(dCrediva <> 0, dCrediva * -1, dSaldoiva), "#,##0.00")

                        If bUltimaLiqui Then LogWrite(strMsg, False)
                    End If
                End If
            End With

                '*********************************************************************************************
                'Richiedo gli estremi del versamento "
                '*********************************************************************************************

                If bUltimaLiqui And bShowFinalForm Then
                    With dsTablipe.Rows(0)
                        .Item("tb_versimpo") = dAlipVersimpo
                        If strAlipVersdata = "" Then
                            .Item("tb_versdata") = DBNull.Value
                        Else
                            .Item("tb_versdata") = NTSCDate(strAlipVersdata)
                        End If
                        .Item("tb_versazcr") = strAlipVersazcr
                        .Item("tb_versdipe") = lAlipVersdipe
                        .Item("tb_versazie") = lAlipVersazie
                    End With

                End If
                '*********************************************************
                With dsTablipe.Rows(0)
                    ' From here every total is replaced with the recalculated value, whether the
                    ' row is new or loaded.
                    .Item("tb_totivadov") = dTotIvadov
                    .Item("tb_ivaautoue") = dTotIvasplit
                    .Item("tb_fill1val") = dTotImponIvasplit
                    .Item("tb_totivaded") = dTotivaded
                    .Item("tb_totivadovnoint") = dTotivadovNI
                    .Item("tb_totivadednoint") = dTotivadedNI
                    .Item("tb_credebpre") = dCredebpre
                    .Item("tb_interessi") = dInteressi
                    .Item("tb_altriimpo") = 0
                    .Item("tb_ivadavers") = dSaldoiva
                    .Item("tb_totivaindes") = dTotivaindes
                    .Item("tb_acdicembre") = dAcdicembre
                    .Item("tb_totivsosp") = dTotivsosp
                    .Item("tb_totivincs") = dTotivincs
                    .Item("tb_totivsospacq") = dTotivsospacq
                    .Item("tb_totivincsacq") = dTotivincsacq
                    ' Any strProdef other than "P" is saved as "D".
                    .Item("tb_prodef") = IIf(strProdef = "P", "P", "D")
                    .Item("tb_crepreccomp") = dCrcompus
                    '*******  NUOVI CAMPI ********
                    .Item("tb_ivanoregsiliqi") = dIvaSiLiquiNoReg
                    .Item("tb_ivasiregnoliqi") = dIvaNoLiquiSiReg
                    .Item("tb_debnoverslp") = dDebNonVersLiqPrec
                    .Item("tb_credeccvlp") = dCredVersLiqPrec
                    .Item("tb_crecosbu") = dCredmarglob
                    .Item("tb_crecos74t") = dCredcosto74t
                    .Item("tb_imponcorvent") = dImponcorvent
                    .Item("tb_imposcorvent") = dImposcorvent
                    ' ** Valorizzo qua in quanto il flag variazione aliquota è già stato calcolato nelle tabelle di default
                    If nelper = 14 And nLcodatti <> 0 Then
                        .Item("tb_ivadiffvent") = ArrDbl((dTotImposcorvent - dImposcorvent), CType(oCldLiqi, CLD__BASE).TrovaNdec(0))
                        .Item("tb_aliqesendef") = dNewaliqesen
                    Else
                        .Item("tb_ivadiffvent") = 0
                        .Item("tb_aliqesendef") = 0
                    End If
                    .Item("tb_totivaindesprec") = dTotivaindesProv
                    .Item("tb_74tbaselorda") = d74TerBaseImpLorda
                    .Item("tb_74timponib") = d74TerBaseImpNetta
                    .Item("tb_74timposta") = d74TerIva

                    ' A run with bTablipeAttZero marks the row as no longer needing reprocessing.
                    If bTablipeAttZero Then .Item("tb_darielab") = "N"
                    .Item("tb_ivaacredi") = dCrediva

                    ' The tb_tipoimp code follows the sign of dCrediva: negative gives "D",
                    ' positive gives "C", zero gives "V".
                    If dCrediva <> 0 Then
                        If dCrediva < 0 Then
                            .Item("tb_tipoimp") = "D"
                        Else
                            .Item("tb_tipoimp") = "C"
                        End If
                    Else
                        .Item("tb_tipoimp") = "V"
                    End If

                    ' For a non-provisional liquidation with tax to pay and no payment date yet,
                    ' the CAB and ABI bank codes are taken from the company record; a date set
                    ' just above stops this step from replacing those details.
                    If strProdef <> "P" And dSaldoiva > 0 And NTSCStr(dsTablipe.Rows(0).Item("tb_versdata")) = "" Then
                        oCldLiqi.GetDATIFromTabanaz(strDitta, dsAzienda)
                        .Item("tb_versdipe") = NTSCStr(dsAzienda.Rows(0).Item("tb_azcodcab"))
                        .Item("tb_versazie") = dsAzienda.Rows(0).Item("tb_azcodabi")

                        ' The bank name and town are looked up only when both codes are non-zero,
                        ' and the joined text is cut to 30 characters.
                        If NTSCInt(dsAzienda.Rows(0).Item("tb_azcodabi")) <> 0 And NTSCInt(dsAzienda.Rows(0).Item("tb_azcodcab")) <> 0 Then
                            If oCldLiqi.GetDATIFromAbicab(NTSCInt(dsAzienda.Rows(0).Item("tb_azcodabi")), NTSCInt(dsAzienda.Rows(0).Item("tb_azcodcab")), dsAbicab) Then
                                .Item("tb_versazcr") = Left(NTSCStr(dsAbicab.Rows(0).Item("Abcbanc")) & "-" & NTSCStr(dsAbicab.Rows(0).Item("abccomune")), 30)
                            End If
                        End If
                        dsAbicab.Clear()
                        dsAbicab.Dispose()
                    End If
                End With

                dsTablipe.AcceptChanges()

                ' The bInsTablipe flag and nelper go with the table, so the data layer gets both
                ' the insert-or-update choice and the period.
                oCldLiqi.AggiornaTablipe(strDitta, nAnno, bInsTablipe, bTablipeAttZero, nelper, dsTablipe)

            ' True is returned only after the row has been saved; errors on the remote-event path
            ' fall through and return False.
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            End If
        Finally
            ' The Finally block clears and disposes all three tables on every exit, including the
            ' early Return False.
            dsTablipe.Clear()
            dsTablipe.Dispose()
            dsAzienda.Clear()
            dsAzienda.Dispose()
            dsAbicab.Clear()
            dsAbicab.Dispose()
        End Try

    End Function

	''' <summary>
	''' Rounds the amount to zero decimals through CLN__STD.ArrDbl, with the same error routing as
	''' the other wrappers.
	''' </summary>
	Public Overridable Function ArrDblFisc(ByVal dValore As Decimal) As Decimal
		
		Try
            ArrDblFisc = CLN__STD.ArrDbl(dValore, 0)
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
			End If
		End Try
	End Function
	
End Class
