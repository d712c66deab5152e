' Generates or rebuilds the prima nota registration that moves the period's VAT balance to the
' 'Erario c/to IVA' account, with optional interest and split payment rows. GenRegErario reads the
' causale and accounts from dttPecg, company and fiscal-year data through oCldLiqi, and validates
' each one. It then finds any earlier registration for the same causale, date and account, and
' refuses to go on if that registration is already definitively printed; otherwise it deletes it.
' Finally it writes a new one through WriPnErario from dttRegErario, dInteressi and dTotIvasplit.
' Class state such as bSemplificata, nEscomp, strNoGenRegErario and those amounts must be set
' before the call.
Imports System.Data.SqlClient
Imports metodiDt = Microsoft.VisualBasic.DateAndTime
Imports metodiFS = Microsoft.VisualBasic.FileIO.FileSystem
Imports metodiIn = Microsoft.VisualBasic.Interaction
Imports metodiST = Microsoft.VisualBasic.Strings


Partial Public Class CLECGLIQI
	Inherits CLE__BASN

   '''<summary>
   '''Generazione/aggiornamento registrazione di rilevazione di "Erario c/to IVA"
   '''</summary>
   Public Overridable Function GenRegErario(ByVal strDitta As String, ByVal strDatreg As String) As Boolean
     Dim dttPcon As New DataTable()
     Dim dttAnaz As DataTable
     Dim strDatullg As String = ""
     Dim nNumrgpull As Integer = 0
     Dim nJTemp As Integer = 0
     Dim nTemp As Integer = 0
     ' Stays -1 when there is no earlier registration or its pn_numpro is 0, and is then passed to
     ' WriPnErario.
     Dim nNumpro As Integer = -1
     Dim strPnerr As String = ""
     Dim strDCauc As String = ""
     Dim nCauerario As Integer = 0
     Dim nContinter As Integer = 0
     Dim nConterario As Integer = 0
     Dim ntipreg As String = ""
     Dim nnregi As Integer = 0
     Dim nContrivasplit As Integer = 0
     Dim nContivasplit As Integer = 0
     Dim strEscom As String = ""
     Dim nNumreg As Integer = 0
     ' Defaults to "N", so the previous-year journal columns are used only when ANADITAC
     ' explicitly holds "D".
     Dim cIoBoll As String = "N"

     dttAnaz = New DataTable()
     Try
       'Verifico se e' stata impostata la non generazione della registrazione di giro conto ad 'Erario c/to IVA'
       If strNoGenRegErario.Trim <> "" Then
         ' A non-empty strNoGenRegErario means generation was switched off. The text is logged and
         ' True is returned, so the caller sees success.
         LogWrite("Registrazione di rilevazione 'Erario c/to IVA' non eseguita: " & vbNewLine _
                  & strNoGenRegErario, True)
         Return True
       End If

       ' Only the first row of dttPecg is read. When bSemplificata is set, the simplified causale
       ' column is used. Each account comes from TrovaContoDaContrEConto, given a contropartita
       ' and an account code.
       With dttPecg.Rows(0)
         'Causale contabile
         If bSemplificata = True Then
           nCauerario = CLN__STD.NTSCInt(.Item("tb_liqcauerariosem"))
         Else
           nCauerario = CLN__STD.NTSCInt(.Item("tb_liqcauerario"))
         End If
         'conto o contropartita Ererario c/to IVA
         nConterario = oCldLiqi.TrovaContoDaContrEConto(strDitta, CLN__STD.NTSCInt(.Item("tb_liqcontrerario")), CLN__STD.NTSCInt(.Item("tb_liqconterario")))
         'conto o contropartita Interessi per trimestrali
         nContinter = oCldLiqi.TrovaContoDaContrEConto(strDitta, CLN__STD.NTSCInt(.Item("tb_liqcontrinter")), CLN__STD.NTSCInt(.Item("tb_liqcontinter")))
       End With

       ' Only ac_flgiobol is taken from the company record. The table is cleared so it can be
       ' reused by the next lookup.
       oCldLiqi.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttAnaz, "", "", "")
       If dttAnaz.Rows.Count > 0 Then
         cIoBoll = dttAnaz.Rows(0).Item("ac_flgiobol").ToString
       End If
       dttAnaz.Clear()

       ' The split payment account comes from the TABPECG column when it exists, otherwise from
       ' the BSCGPECG/OPZIONI settings. In both paths a direct account wins, and the contropartita
       ' is resolved against strDittaCorrente only when the account is 0.
       oCldLiqi.ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttAnaz, "", "", "")
       'Cerco le impostazioni dell'IVA split payment per la ditta in elaborazione
       If dttAnaz.Columns.Contains("tb_contivasplit") = True Then
         nContivasplit = CLN__STD.NTSCInt(dttAnaz.Rows(0)("tb_contivasplit"))
         If nContivasplit = 0 Then
           nContrivasplit = CLN__STD.NTSCInt(dttAnaz.Rows(0)("tb_contrivasplit"))
           If nContrivasplit <> 0 Then
             nContivasplit = oCldLiqi.TrovaContoDaCodcontr(strDittaCorrente, nContrivasplit)
           End If
         End If
       Else
         nContivasplit = CLN__STD.NTSCInt(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGPECG", "OPZIONI", ".", "ContoIVASplitPayment", "0", " ", "0"))
         If nContivasplit = 0 Then
           nContrivasplit = CLN__STD.NTSCInt(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGPECG", "OPZIONI", ".", "ContropIVASplitPayment", "0", " ", "0"))
           If nContrivasplit <> 0 Then
             nContivasplit = oCldLiqi.TrovaContoDaCodcontr(strDittaCorrente, nContrivasplit)
           End If
         End If
       End If

       'Verifico che il conto o la contropartita IVA Split payment ci siano e siano validi
       If nContivasplit <> 0 Then
         ' An unknown split account is not fatal here: a warning event is raised and the value is
         ' zeroed. It becomes fatal below only if dTotIvasplit is not 0.
         If oCldLiqi.ValCodiceDb(nContivasplit.ToString, strDittaCorrente, "ANAGRAS", "N", "", Nothing, "", "", "") = False Then
           ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 130655362099559423, "Attenzione: il conto/contropartita IVA split payment impostato in Personalizzazione CG è inesistente")))
           nContivasplit = 0
         End If
       End If

       'Verifico che la causale Contabile sia presente
       If nCauerario = 0 Then
         ' Without a causale nothing can be written, so the function returns False before touching
         ' any existing registration.
         LogWrite(Me.oApp.Tr(Me, 130410067434824644, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                             & "in quanto in personalizzazione CG non è stata indicata la causale di contabilità"), True)
         Return False
       End If

       'Verifico che il conto e la contropartita siano presenti e validi
       If nConterario = 0 Then
         LogWrite(Me.oApp.Tr(Me, 130410069230299414, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                             & "in quanto in personalizzazione CG non sono stati indicati il conto o la contropartita dell'Erario c/to IVA"), True)
         Return False
       End If

       ' The Erario account must exist among the sub-accounts (ANAGRAS) of strDitta.
       If oCldLiqi.ValCodiceDb(nConterario.ToString, strDitta, "ANAGRAS", "N", "", Nothing, "", "", "") = False Then
         LogWrite(Me.oApp.Tr(Me, 130748744551333038, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                             & "in quanto in personalizzazione CG è stato indicato un conto 'Erario c/to IVA' (|" & nConterario.ToString & "|) " _
                             & "non presente nei sottoconti della ditta in elaborazione "), True)
         Return False
       End If

       'Ottengo la eventuale descrizione della causale contabile e il tipo di registrazione
       oCldLiqi.ValCodiceDb(nCauerario.ToString, strDitta, "TABCAUC", "N", "", dttAnaz, "", "", "")
       ' The description, registration type and register number of the causale are passed
       ' unchanged to WriPnErario.
       strDCauc = CLN__STD.NTSCStr(dttAnaz.Rows(0).Item("tb_descauc"))
       ntipreg = CLN__STD.NTSCStr(dttAnaz.Rows(0).Item("tb_tipreg"))
       nnregi = CLN__STD.NTSCInt(dttAnaz.Rows(0).Item("tb_numregi"))
       'Verifica che la causale inserita non sia collegata a nessuna contropartita
       If CLN__STD.NTSCStr(dttAnaz.Rows(0).Item("tb_codpcon")).Trim <> "" Then
         ' A causale tied to a plan of accounts is rejected.
         LogWrite(Me.oApp.Tr(Me, 130409952281982739, "ATTENZIONE: Registrazione contabile per rilevazione Erario c/to IVA: la causale contabile da utilizzare NON deve essere collegata a nessun piano dei conti"), True)
         Return False
       End If
       dttAnaz.Clear()

       'Recupero Data ultima registrazione/communicazione
       'e Numero riga dell'ultima registrazione/communicazione
       oCldLiqi.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttPcon, "", "", "")
       ' This is the date and row number of the last definitive journal print. Both are used below
       ' to decide whether a registration can still be deleted or created.
       strDatullg = CLN__STD.NTSCStr(dttPcon.Rows(0).Item("tb_dtullg"))
       nNumrgpull = CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_rgullg"))

       ' When the ac_flgiobol flag is "D" and the fiscal year being processed is the previous one
       ' (tb_escompp), the previous year's print date and row replace the current ones.
       If cIoBoll = "D" And nEscomp = CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_escompp")) Then
         strDatullg = CLN__STD.NTSCStr(dttPcon.Rows(0).Item("tb_dtullgp"))
         nNumrgpull = CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_rgullgp"))
       End If

       ' Aborts in two cases. The first is when nEscomp is the previous year but tb_azdoppes is
       ' not "S", meaning that year no longer accepts postings. The second is when nEscomp matches
       ' neither the current (tb_escomp) nor the previous (tb_escompp) year.
       If (CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_escompp")) = nEscomp And CLN__STD.NTSCStr(dttPcon.Rows(0).Item("tb_azdoppes")) <> "S") _
         Or (nEscomp <> CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_escomp")) And nEscomp <> CLN__STD.NTSCInt(dttPcon.Rows(0).Item("tb_escompp"))) Then
         LogWrite(Me.oApp.Tr(Me, 130444393514146301, "ATTENZIONE: Registrazione contabile per rilevazione Erario c/to IVA: l'esercizio in cui dovrebbe " _
                        & "essere rilevata la registrazione risulta essere chiuso, oppure non corrisponde ne all'esercizio corrente, ne precedente. La registrazione non verrà eseguita"), True)
         Return False
       End If

       'Cerco eventuali registrazioni inserite in precedenza
       If oCldLiqi.GetRegPrinotErario(strDitta, nCauerario, strDatreg, nConterario, dttAnaz) = True Then
         If dttAnaz.Rows.Count > 0 Then
           ' Only the first found row supplies the protocol number that will be reused.
           nNumpro = CLN__STD.NTSCInt(dttAnaz.Rows(0).Item("pn_numpro"))
           If nNumpro = 0 Then nNumpro = -1
           'flag elaborazione semplificata attivo
           If bSemplificata = True Then
             'Data e numero registrazione della stampa definitiva dell'Iva
             Dim dDatreg As Date
             dDatreg = CLN__STD.NTSCDate(dttAnaz.Rows(0).Item("tb_udatreg"))
             strEscom = dDatreg.ToShortDateString
             nNumreg = CLN__STD.NTSCInt(dttAnaz.Rows(0).Item("tb_unumreg"))
             ' The check orders by date first, then by registration number. For example, if
             ' strDatreg equals tb_udatreg, pn_numreg is 12 and tb_unumreg is 15, then 12 <= 15,
             ' so the entry counts as printed and the function stops.
             If CLN__STD.NTSCDate(strDatreg) < CLN__STD.NTSCDate(strEscom) _
             Or (CLN__STD.NTSCDate(strDatreg) = CLN__STD.NTSCDate(strEscom) And CLN__STD.NTSCInt(dttAnaz.Rows(0).Item("pn_numreg")) <= nNumreg) Then
               LogWrite(Me.oApp.Tr(Me, 130411948472739743, "ATTENZIONE: non è stato possibile cancellare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                                   & "in quanto già stampata sul registro IVA in modo definitivo per la ditta |" & strDitta & "|"), True)
               Return False
             End If
           End If
           'la registrazione non deve essere cancellata se già stampata sul giornale fiscale a data definitiva
           If CLN__STD.NTSCDate(strDatreg) < CLN__STD.NTSCDate(strDatullg) _
           Or (CLN__STD.NTSCDate(strDatreg) = CLN__STD.NTSCDate(strDatullg) And CLN__STD.NTSCInt(dttAnaz.Rows(0).Item("pn_numreg")) <= nNumrgpull) Then
             ' The same date-then-number rule is applied against the journal. A registration dated
             ' earlier than strDatullg, or on that date with number <= nNumrgpull, is left
             ' untouched.
             LogWrite(Me.oApp.Tr(Me, 130410077336285434, "ATTENZIONE: non è stato possibile cancellare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                                 & "in quanto già stampata sul libro giornale in modo definitivo per la ditta |" & strDitta & "|"), True)
             Return False
           End If

           ' Every found registration is removed, first its VAT rows and then its prima nota rows,
           ' keyed by pn_numreg. This happens before the interest and split checks, so a False
           ' returned later leaves no registration at all.
           For nJTemp = 0 To dttAnaz.Rows.Count - 1
             oCldLiqi.DeleteMovivaQ2(strDitta, nCauerario, strDatreg, strMentriinput, CLN__STD.NTSCInt(dttAnaz.Rows(nJTemp).Item("pn_numreg")))
             oCldLiqi.DeletePrinotQ2(strDitta, nCauerario, strDatreg, CLN__STD.NTSCInt(dttAnaz.Rows(nJTemp).Item("pn_numreg")))
           Next

         End If
       End If

       ' dttAnaz is not read again after this point. The Finally block still calls Clear on it.
       dttAnaz.Clear()
       dttAnaz.Dispose()

       ' The interest account is required and checked only when there is interest to post.
       If dInteressi <> 0 Then
         'Verifico che il conto e la contropartita siano presenti e validi
         If nContinter = 0 Then
           LogWrite(Me.oApp.Tr(Me, 130410986031507283, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                               & "in quanto in personalizzazione CG non sono stati indicati il conto o la contropartita 'Interessi per trimestrali'"), True)
           Return False
         End If

         If oCldLiqi.ValCodiceDb(nContinter.ToString, strDitta, "ANAGRAS", "N", "", Nothing, "", "", "") = False Then
           LogWrite(Me.oApp.Tr(Me, 130748739732021344, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                               & "in quanto in personalizzazione CG è stato indicato un conto 'Interessi per trimestrali' (|" & nContinter.ToString & "|) " _
                               & "non presente nei sottoconti della ditta in elaborazione "), True)
           Return False
         End If
       End If

       ' The split payment account is required only when a split payment total exists. This turns
       ' the earlier warning into a hard stop.
       If dTotIvasplit <> 0 Then
         'Verifico che il conto e la contropartita siano presenti e validi
         If nContivasplit = 0 Then
           LogWrite(Me.oApp.Tr(Me, 130656345902313955, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                               & "in quanto in personalizzazione CG non sono stati indicati il conto o la contropartita 'IVA Split payment'"), True)
           Return False
         End If

         If oCldLiqi.ValCodiceDb(nContivasplit.ToString, strDitta, "ANAGRAS", "N", "", Nothing, "", "", "") = False Then
           LogWrite(Me.oApp.Tr(Me, 130748742903070070, "ATTENZIONE: non è stato possibile generare/aggiornare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                               & "in quanto in personalizzazione CG è stato indicato un conto 'IVA Split payment' (|" & nContivasplit.ToString & "|) " _
                               & "non presente nei sottoconti della ditta in elaborazione "), True)
           Return False
         End If
       End If

       'Se non ci sono importi da movimentare oppure non è stata fatta nessuna scelta esco
       If dttRegErario.Select("importo <> 0").Length = 0 And dInteressi = 0 Then
         ' When there is nothing to post, the earlier registration has already been deleted above.
         ' The result is that no registration remains, and True is returned.
         Return True
       End If

       'Recupero il primo numero di riga utilizzabile per la registrazione
       nTemp = oCldLiqi.LegAggRegcDitt(strDitta, strDatreg)

       'Verifica se è possibile poter ancora generare la registrazione
       'del giroconto ad "Erario c/to IVA"
       If CLN__STD.NTSCDate(strDatreg) < CLN__STD.NTSCDate(strDatullg) _
           Or (CLN__STD.NTSCDate(strDatreg) = CLN__STD.NTSCDate(strDatullg) And nTemp <= nNumrgpull) Then
         ' nTemp is the first row number the new entry would use. For example, with the same date
         ' as strDatullg, nTemp 40 and nNumrgpull 45, the entry would fall inside the printed
         ' journal, so it is refused.
         LogWrite(Me.oApp.Tr(Me, 130410083086997344, "ATTENZIONE: non è stato creare la registrazione di giroconto ad 'Erario c/to IVA' " & vbNewLine _
                             & "in quanto il libro giornale è già stato stampato in modo definitivo con data successiva a quella in cui dovrebbe " _
                             & "essere fatta la registrazione per la ditta |" & strDitta & "|"), True)
         Return False
       End If

       'Scrive la registrazione in PNOTA e PNRIGIVA
       oCldLiqi.WriPnErario(strDitta, dttRegErario, dInteressi, bSemplificata, nCodivaSemp, _
                            nCauerario, nEscomp, strDatreg, nTemp, strPnint, _
                            nConterario, nContinter, ntipreg, nnregi, strDCauc, _
                            nNumpro, strPnerr, nContivasplit, dTotIvasplit)

       ' Errors reported by the write are logged, and the function returns False.
       If strPnerr <> "" Then
         LogWrite(strPnerr, True)
         Return False
       End If

       ' True is reached only after WriPnErario has left strPnerr empty.
       Return True
     Catch ex As Exception
       ' GestErrorCallThrow decides between rethrowing as NTSException and raising a remote event.
       ' On the event path execution falls out of the Function, which then returns the default
       ' False.
       If CLN__STD.GestErrorCallThrow() = True Then
         Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
       Else
         ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
       End If
     Finally
       ' Runs on every exit, including the early returns, so both reused tables are left empty.
       dttPcon.Clear()
       dttAnaz.Clear()
     End Try
   End Function

 End Class
