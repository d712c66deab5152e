' Checks, before a document is saved, whether its edited rows differ from the warehouse movements
' already stored for it, and whether those rows are already used by other documents. The header
' comes from row 0 of dttET and the edited rows come from dttEC. The data object oCldBoll supplies
' the stored movements and three lookups of linked unloading documents. Findings reach the client
' through ThrowRemoteEvent, and the flag bRendiBloccantiAlertCLavoro decides whether they block or
' only ask for confirmation.
Imports System
Imports System.Data.SqlClient

Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STD
Imports System.Data
Imports SytaVan.CLNFUNZ


Imports SytaVan.CLDVEBOLL
Imports SytaVan.CLDUTIOR

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " Codice Aggiunto "

  ''' <summary>
  ''' Returns True only after every stored movement has passed or been accepted. A failed lookup, a
  ''' blocking alert or a NO answer returns False at once and leaves the later rows unchecked.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckModifContoLavoro() As Boolean

    ' Holds the stored movements, whose values are reported as the previous ones and compared
    ' field by field with the edited rows.
    Dim dttCC As New DataTable
    ' Shared by all three downstream lookups. Each row found is a document already using the load
    ' row, but only the first one is named in the alert.
    Dim dttTestScarichi As New DataTable
    Dim dtrRigheCC() As DataRow = Nothing
    Dim intRigaCorrente As Integer = 0
    Dim strMsg As String = ""
    Dim strRetmsg As String = ""
    Dim ArgsAlert As NTSEventArgs = Nothing
    ' Set only by a quantity change, not by an article, phase, warehouse or causal change. It
    ' triggers the advice to resave linked documents in the production case.
    Dim bRigaVariata As Boolean = False

    Try

      'Test preventivo di salvataggio del documento.
      'Si controlla se è possibile cambiare o meno le quantità e o prodotto
      'a seconda della presenza di carichi collegati.

      If Not oCldBoll.GetMovmag(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), dttCC) Then
        Return False
      End If

      ' A stored movement whose row number no longer exists in dttEC gets no match from the Select
      ' and is skipped, so deleted rows are not checked here.
      For Each DrCorrente As DataRow In dttCC.Rows

        dtrRigheCC = dttEC.Select("ec_riga = " & DrCorrente.Item("mm_riga").ToString)

        If dtrRigheCC.Length > 0 Then
          ' Reset for each movement, so a quantity change on an earlier row cannot trigger the
          ' advice for a later one.
          bRigaVariata = False
          ' Any single difference in article, phase, warehouse, causal or quantity opens the
          ' checks. A row left unchanged is never questioned, even if other documents use it.
          If dtrRigheCC(0).Item("ec_codart").ToString <> DrCorrente.Item("mm_codart").ToString Or Not NTSCInt(dtrRigheCC(0).Item("ec_fase")) = NTSCInt(DrCorrente.Item("mm_fase")) Or Not NTSCInt(dtrRigheCC(0).Item("ec_magaz")) = NTSCInt(DrCorrente.Item("mm_magaz")) Or Not NTSCInt(dtrRigheCC(0).Item("ec_causale")) = NTSCInt(DrCorrente.Item("mm_causale")) Or NTSCDec(dtrRigheCC(0).Item("ec_quant")) <> NTSCDec(DrCorrente.Item("mm_quant")) Then

            ' The row number passed to the downstream lookups below. The Select filter makes it
            ' equal to mm_riga.
            intRigaCorrente = NTSCInt(dtrRigheCC(0).Item("ec_riga"))

            strMsg = ""

            If NTSCStr(dtrRigheCC(0).Item("ec_codart")) <> NTSCStr(DrCorrente.Item("mm_codart")) Then
              strMsg &= oApp.Tr(Me, 128672414477187500, "- Codice articolo corrente: |" & NTSCStr(dtrRigheCC(0).Item("ec_codart")) & "|, precedente |" & NTSCStr(DrCorrente.Item("mm_codart")) & "|" & vbNewLine)
            End If

            If NTSCInt(dtrRigheCC(0).Item("ec_fase")) <> NTSCInt(DrCorrente.Item("mm_fase")) Then
              strMsg &= oApp.Tr(Me, 128672415527968750, "- Fase articolo corrente: |" & dtrRigheCC(0).Item("ec_fase").ToString & "|, precedente |" & DrCorrente.Item("mm_fase").ToString & "|" & vbNewLine)
            End If

            If NTSCInt(dtrRigheCC(0).Item("ec_magaz")) <> NTSCInt(DrCorrente.Item("mm_magaz")) Then
              strMsg &= oApp.Tr(Me, 128672415516718750, "- Magazzino 1 corrente: |" & dtrRigheCC(0).Item("ec_magaz").ToString & "|, precedente |" & DrCorrente.Item("mm_magaz").ToString & "|" & vbNewLine)
            End If

            If NTSCInt(dtrRigheCC(0).Item("ec_causale")) <> NTSCInt(DrCorrente.Item("mm_causale")) Then
              strMsg &= oApp.Tr(Me, 128672415505312500, "- Causale corrente: |" & dtrRigheCC(0).Item("ec_causale").ToString & "|, precedente |" & DrCorrente.Item("mm_causale").ToString & "|" & vbNewLine)
            End If

            ' Both directions are reported. With mm_quant 12 and ec_quant 10 this branch writes
            ' the "decreased from 12 to 10" line. Going from 10 to 12 falls to the next branch,
            ' which uses the "changed" wording.
            If NTSCDec(dtrRigheCC(0).Item("ec_quant")) < NTSCDec(DrCorrente.Item("mm_quant")) Then
              strMsg &= oApp.Tr(Me, 128672415495156250, "- La quantità della riga è stata diminuita da |" & NTSCDec(DrCorrente.Item("mm_quant")).ToString(oApp.FormatQta) & "| a |" & NTSCDec(dtrRigheCC(0).Item("ec_quant")).ToString(oApp.FormatQta) & "|" & vbNewLine)
              bRigaVariata = True
            End If

            If NTSCDec(dtrRigheCC(0).Item("ec_quant")) > NTSCDec(DrCorrente.Item("mm_quant")) Then
              strMsg &= oApp.Tr(Me, 133455692512730697, "- La quantità della riga è stata cambiata da |" & NTSCDec(DrCorrente.Item("mm_quant")).ToString(oApp.FormatQta) & "| a |" & NTSCDec(dtrRigheCC(0).Item("ec_quant")).ToString(oApp.FormatQta) & "|" & vbNewLine)
              bRigaVariata = True
            End If

            ' The closing sentence is chosen by the same flag that later decides between a plain
            ' blocking alert and a yes/no question, so the text matches what happens.
            If bRendiBloccantiAlertCLavoro Then
              strMsg &= oApp.Tr(Me, 128672415674218750, vbNewLine & "Impossibile procedere.")
            Else
              strMsg &= oApp.Tr(Me, 128672415780937500, vbNewLine & "Procedere ugualmente?")
            End If


            'Controllo tutti i doc. che collegano la riga della testata.
            If Not oCldBoll.CheckScaricoMovcla(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), intRigaCorrente, dttTestScarichi) Then
              Return False
            End If
            ' The difference message is shown only when a downstream document exists; otherwise
            ' the changed row passes silently.
            If dttTestScarichi.Rows.Count > 0 Then
              ' The header names only Rows(0), the first linked document found, and the list of
              ' differences built above follows it.
              strRetmsg = oApp.Tr(Me, 128672420067500000, "Attenzione! La riga |" & intRigaCorrente & "| di carico in c/lavoro è già utilizzata in altri documenti di scarico (primo documento rilevato: |" & DescrTipork(NTSCStr(dttTestScarichi.Rows(0).Item("mc_outipo"))) & "|, anno |" & dttTestScarichi.Rows(0).Item("mc_ouanno").ToString & "|, serie '|" & NTSCStr(dttTestScarichi.Rows(0).Item("mc_ouserie")) & "|', numero |" & dttTestScarichi.Rows(0).Item("mc_ounum").ToString & "|, riga |" & dttTestScarichi.Rows(0).Item("mc_ouriga").ToString & "|). A questa riga sono state effettuate variazioni NON ammesse:" & vbNewLine & vbNewLine)

              ' In blocking mode an alert with an empty type is sent and the check aborts.
              ' Otherwise a MSG_NOYES event is raised, and its RetValue, filled in by the
              ' receiver, is read after the call returns.
              If bRendiBloccantiAlertCLavoro Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetmsg & strMsg))
                Return False
              Else
                ArgsAlert = New NTSEventArgs("MSG_NOYES", strRetmsg & strMsg)
                MyBase.ThrowRemoteEvent(ArgsAlert)
                ' Any answer other than NO lets the check continue to the next lookup.
                If ArgsAlert.RetValue = "NO" Then
                  Return False
                End If
              End If
            End If
            ' Empties the shared table so the next lookup starts without rows left over from this
            ' one.
            dttTestScarichi.Clear()

            'Controllo tutti i doc. che collegano la produzione.
            If Not oCldBoll.CheckScaricoMovcla1(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), intRigaCorrente, dttTestScarichi) Then
              Return False
            End If
            ' Handled like the first lookup, except that the linked document is read from mm_
            ' columns instead of mc_ou columns.
            If dttTestScarichi.Rows.Count > 0 Then
              strRetmsg = oApp.Tr(Me, 128672447779375000, "Attenzione! La riga |" & intRigaCorrente & "| di carico in c/lavoro è già utilizzata in altri documenti di scarico (primo documento rilevato: |" & DescrTipork(NTSCStr(dttTestScarichi.Rows(0).Item("mm_tipork"))) & "|, anno |" & dttTestScarichi.Rows(0).Item("mm_anno").ToString & "|, serie '|" & NTSCStr(dttTestScarichi.Rows(0).Item("mm_serie")) & "|', numero |" & dttTestScarichi.Rows(0).Item("mm_numdoc").ToString & "|, riga |" & dttTestScarichi.Rows(0).Item("mm_riga").ToString & "|). A questa riga sono state effettuate variazioni NON ammesse:" & vbNewLine & vbNewLine)

              If bRendiBloccantiAlertCLavoro Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetmsg & strMsg))
                Return False
              Else
                ArgsAlert = New NTSEventArgs("MSG_NOYES", strRetmsg & strMsg)
                MyBase.ThrowRemoteEvent(ArgsAlert)
                If ArgsAlert.RetValue = "NO" Then
                  Return False
                End If
              End If
            End If
            dttTestScarichi.Clear()


            ' This third lookup runs only for documents whose et_tipork is T.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then

              'Test su DDT c-lavoro esistenti
              If Not oCldBoll.CheckScaricoMovcla2(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), intRigaCorrente, dttTestScarichi) Then
                Return False
              End If
              If dttTestScarichi.Rows.Count > 0 Then
                strRetmsg = oApp.Tr(Me, 128672447795312500, "Attenzione! La riga |" & intRigaCorrente & "| di carico in c/lavoro (produzione) è già utilizzata in altri documenti di scarico (primo documento rilevato: |" & DescrTipork(NTSCStr(dttTestScarichi.Rows(0).Item("mm_tipork"))) & "|, anno |" & dttTestScarichi.Rows(0).Item("mm_anno").ToString & "|, serie '|" & NTSCStr(dttTestScarichi.Rows(0).Item("mm_serie")) & "|', numero |" & dttTestScarichi.Rows(0).Item("mm_numdoc").ToString & "|, riga |" & dttTestScarichi.Rows(0).Item("mm_riga").ToString & "|). A questa riga sono state effettuate variazioni NON ammesse:" & vbNewLine & vbNewLine)

                If bRendiBloccantiAlertCLavoro Then
                  MyBase.ThrowRemoteEvent(New NTSEventArgs("", strRetmsg & strMsg))
                  Return False
                Else
                  ArgsAlert = New NTSEventArgs("MSG_NOYES", strRetmsg & strMsg)
                  MyBase.ThrowRemoteEvent(ArgsAlert)
                  If ArgsAlert.RetValue = "NO" Then
                    Return False
                  End If

                  ' Shown only after the user agreed to proceed and only if the quantity changed.
                  ' In blocking mode the function has already returned by this point.
                  If bRigaVariata Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133455639526296359, vbNewLine & "Si consiglia di risalvare i documenti di scarico collegati a questo Carico di Produzione. Altrimenti le quantità tra il DDT di reso e quantità del CDP possono differire.")))
                  End If

                End If
              End If
              dttTestScarichi.Clear()

            End If



          End If

        End If

      Next

      ' Reached only when every stored movement was unchanged, unused downstream, or accepted by
      ' the user.
      Return True

    Catch ex As Exception
      ' After GestErr the function ends without a Return, so it yields the Boolean default, False.
      GestErr(ex, Me, "")
    Finally
      ' Both tables are emptied on every exit path, including the early returns inside the loop.
      dttCC.Clear()
      dttTestScarichi.Clear()
    End Try

  End Function

#End Region

End Class
