' These members are steps in saving a document. Each step reads the header from the first row of
' the DataSet's "TESTA" table and runs SQL on the caller's dbConn, keyed on codditt, et_tipork,
' et_anno, et_serie and et_numdoc. The steps remove or detach linked picking rows (movpic,
' testpic, tabpick), pallet rows (mpallet, tpallet) and advance-payment links (acconti), reserve
' document and protocol numbers through LegNuma/AggNuma, and stamp tm_ultagg on a header table the
' caller names. Each catch block hands the exception to GestErr and then returns False. The
' numbering and timestamp steps may first roll back the transaction, close the connection and
' throw.
Imports System.Data.Common
Imports messaggi.CLMessage
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDBATCH
Imports DevExpress.XtraEditors.Filtering

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU
  ''' <summary>
  ''' Method SalvaDocumento_CancellaPicking
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="strState"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_CancellaPicking(ByRef ds As DataSet, ByVal strState As String, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      With ds.Tables("TESTA").Rows(0) 'testata
        ' The operator precedence means every condition must hold: kind W or ")", a linked pick
        ' id, et_vistato not "S", and an update state.
        If (NTSCStr(.Item("et_tipork")) = "W" OrElse NTSCStr(.Item("et_tipork")) = ")") AndAlso NTSCInt(.Item("et_idpick")) > 0 AndAlso NTSCStr(.Item("et_vistato")) <> "S" AndAlso strState = "U" Then '*** Aggiornamento documento B2B diventato una prenotazione
          ' movpic is cleared first because this join needs the testpic rows that the next
          ' statement deletes. In the reverse order, the movpic rows could no longer be matched to
          ' the document.
          strSQL = "DELETE movpic FROM movpic INNER JOIN testpic ON movpic.codditt = testpic.codditt AND mp_idpick = tp_idpick AND mp_rigapick = tp_rigapick " _
            & " WHERE movpic.codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
            & " AND tp_mxtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
            & " AND tp_mxanno = " & NTSCInt(.Item("et_anno")) _
            & " AND tp_mxserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
            & " AND tp_mxnumdoc = " & NTSCInt(.Item("et_numdoc"))
          Execute(strSQL, , dbConn)
          strSQL = "DELETE FROM testpic WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
            & " AND tp_mxtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
            & " AND tp_mxanno = " & NTSCInt(.Item("et_anno")) _
            & " AND tp_mxserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
            & " AND tp_mxnumdoc = " & NTSCInt(.Item("et_numdoc"))
          Execute(strSQL, , dbConn)
          ' The pick header is deleted only when no testpic row of any document still points to
          ' it, so a pick shared with other documents survives.
          strSQL = "DELETE FROM tabpick WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
            & " AND tb_codpick = " & NTSCInt(.Item("et_idpick")) & " AND 0 = " _
            & "(SELECT COUNT(codditt) FROM testpic WHERE tp_idpick = tb_codpick AND testpic.codditt = tabpick.codditt)"
          Execute(strSQL, , dbConn)
          ' Zeroing the id in the DataSet makes SalvaDocumento_CancellaPicking_1 return at once if
          ' it runs later on the same row.
          .Item("et_idpick") = 0
        End If
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaDocumento_AggiornaPallet
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="strState"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_AggiornaPallet(ByRef ds As DataSet, ByVal strState As String, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      With ds.Tables("TESTA").Rows(0) 'testata
        ' Because of precedence, kinds W and ")" enter this block whatever et_vistato holds, while
        ' M, L and T need et_vistato = "E".
        If ((NTSCStr(.Item("et_tipork")) = "M" OrElse NTSCStr(.Item("et_tipork")) = "L" OrElse NTSCStr(.Item("et_tipork")) = "T") AndAlso NTSCStr(.Item("et_vistato")) = "E") _
            OrElse NTSCStr(.Item("et_tipork")) = "W" OrElse NTSCStr(.Item("et_tipork")) = ")" Then
          Dim strWhere As String = " WHERE mpallet.codditt = " & CStrSQL(.Item("codditt")) _
          & " AND mp_mxtipork = " & CStrSQL(.Item("et_tipork")) _
          & " AND mp_mxanno = " & NTSCInt(.Item("et_anno")) _
          & " AND mp_mxserie = " & CStrSQL(.Item("et_serie")) _
          & " AND mp_mxnumdoc = " & NTSCInt(.Item("et_numdoc"))
          ' The pallet ids are read before the delete, because once the mpallet rows are gone they
          ' can no longer be found.
          strSQL = "SELECT mp_idpall, mp_riga FROM mpallet " & strWhere
          Dim dtb As DataTable = OpenRecordset(strSQL, , dbConn)
          strSQL = "DELETE FROM mpallet" & strWhere
          Execute(strSQL, , dbConn)
          ' A pallet id found on several deleted rows issues the same DELETE more than once. The
          ' NOT EXISTS test means the tpallet row goes only when no line of that pallet remains.
          For n As Integer = 0 To dtb.Rows.Count - 1
            'Cancello anche la testata del pallet se non ci sono più righe
            strSQL = "DELETE FROM tpallet WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND tp_idpall = " & CStrSQL(dtb.Rows(n).Item("mp_idpall")) & " AND NOT EXISTS (SELECT TOP 1 codditt FROM mpallet WHERE mpallet.codditt = " & CStrSQL(.Item("codditt")) & " AND mp_idpall = " & CStrSQL(dtb.Rows(n).Item("mp_idpall")) & ")"
            Execute(strSQL, , dbConn)
          Next
        End If
        ' With et_vistato = "S", pallet lines of kinds M, L and T are kept but unlinked. A
        ' document of those kinds enters at most one of the two blocks, since et_vistato cannot be
        ' both "E" and "S".
        If (NTSCStr(.Item("et_tipork")) = "M" OrElse NTSCStr(.Item("et_tipork")) = "L" OrElse NTSCStr(.Item("et_tipork")) = "T") AndAlso NTSCStr(.Item("et_vistato")) = "S" Then
          ' A single space and 0 are written as the "no document" values in the five reference
          ' columns.
          strSQL = String.Format("UPDATE mpallet
					               SET mp_mxtipork = ' ',
                         mp_mxanno = 0,
                         mp_mxserie = ' ',
                         mp_mxnumdoc = 0,
                         mp_mxriga = 0
                         WHERE mpallet.codditt = {0}
                         AND mp_mxtipork = {1}
                         AND mp_mxanno = {2}
                         AND mp_mxserie = {3}
                         AND mp_mxnumdoc = {4}",
                           CStrSQL(.Item("codditt")),
                           CStrSQL(.Item("et_tipork")),
                           NTSCInt(.Item("et_anno")),
                           CStrSQL(.Item("et_serie")),
                           NTSCInt(.Item("et_numdoc")))
          Execute(strSQL, , dbConn)
        End If
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaDocumento_CancellaPicking_1
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_CancellaPicking_1(ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      ' When no pick is linked, nothing is touched and the step counts as done.
      If NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_idpick")) = 0 Then Return True
      ' Unlike SalvaDocumento_CancellaPicking, no kind, state or et_vistato test applies: every
      ' pick row tied to this document key is removed.
      With ds.Tables("TESTA").Rows(0) 'testata
        'Cancello tutti i pick che erano stati agganciati al documento
        strSQL = "DELETE movpic FROM movpic INNER JOIN testpic ON movpic.codditt = testpic.codditt AND mp_idpick = tp_idpick AND mp_rigapick = tp_rigapick " _
          & "WHERE movpic.codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
          & " AND tp_mxtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
          & " AND tp_mxanno = " & NTSCInt(.Item("et_anno")) _
          & " AND tp_mxserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
          & " AND tp_mxnumdoc = " & NTSCInt(.Item("et_numdoc"))
        Execute(strSQL, , dbConn)
        strSQL = "DELETE FROM testpic WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
          & " AND tp_mxtipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
          & " AND tp_mxanno = " & NTSCInt(.Item("et_anno")) _
          & " AND tp_mxserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
          & " AND tp_mxnumdoc = " & NTSCInt(.Item("et_numdoc"))
        Execute(strSQL, , dbConn)
        strSQL = "DELETE FROM tabpick WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
          & " AND tb_codpick = " & NTSCInt(.Item("et_idpick")) & " AND 0 = " _
          & "(SELECT COUNT(codditt) FROM testpic  WHERE tp_idpick = tb_codpick AND testpic.codditt = tabpick.codditt)"
        Execute(strSQL, , dbConn)
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaDocumento_AggiornaAcconti
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_AggiornaAcconti(ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      ' When the DataSet has an ACCONTI table, SvuotaRiferimentiCancellaACCONTI runs first. If it
      ' fails, the method returns False and the update below is skipped.
      If ds.Tables.Contains("ACCONTI") AndAlso SvuotaRiferimentiCancellaACCONTI(ds.Tables("TESTA").Rows(0), dbConn) = False Then Return False
      With ds.Tables("TESTA").Rows(0) 'testata
        ' Advance payments invoiced on this document lose their invoice reference and registration
        ' data (date NULL, number 0), which frees them for another document.
        strSQL = "UPDATE acconti SET ac_tmtiporkfatt = ' ', ac_tmannofatt = 0, ac_tmseriefatt = ' ', ac_tmnumdocfatt = 0, ac_datreg = NULL, ac_numreg = 0 WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) _
            & " AND ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
            & " AND ac_tmannofatt = " & NTSCInt(.Item("et_anno")) _
            & " AND ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
            & " AND ac_tmnumdocfatt = " & NTSCInt(.Item("et_numdoc"))
        Execute(strSQL, , dbConn)
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaDocumento_AggiornaNumeroDocumento
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="strState"></param>
  ''' <param name="bNuovoDaImportExport"></param>
  ''' <param name="bProgrCambiato"></param>
  ''' <param name="strError"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_AggiornaNumeroDocumento(ByRef ds As DataSet, ByVal strState As String, _
   ByVal bNuovoDaImportExport As Boolean, ByRef bProgrCambiato As Boolean, ByRef strError As String, ByRef dbConn As DbConnection) As Boolean
    Dim nApp As Integer = 0
    Dim strSQL As String = ""
    Dim strTipoNum As String = ""
    Try
      With ds.Tables("TESTA").Rows(0) 'testata
        strTipoNum = NTSCStr(.Item("et_tipork"))
        Select Case NTSCStr(.Item("et_tipork"))
          Case "D", "E", "N", "£"
            strTipoNum = "A"
          Case "K", "J", "("
            strTipoNum = "L"
          Case "I"
            strTipoNum = "F"
        End Select
        ' For an imported document, LegNuma reads the counter without advancing it. If the
        ' document's number differs, for example counter 15 against et_numdoc 12, bProgrCambiato
        ' becomes True and no counter is updated below.
        If bNuovoDaImportExport AndAlso bProgrCambiato = False Then If NTSCInt(.Item("et_numdoc")) <> LegNuma(NTSCStr(.Item("codditt")), strTipoNum, NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_anno")), False, dbConn) Then bProgrCambiato = True
        If (strState = "N" OrElse bNuovoDaImportExport) AndAlso bProgrCambiato = False Then
          ' AggNuma returns the number it assigned. A return of 0 is treated as failure and ends
          ' in rollback, closed connection and an exception carrying strError.
          nApp = AggNuma(NTSCStr(.Item("codditt")), strTipoNum, NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_anno")), NTSCInt(.Item("et_numdoc")), True, True, strError, dbConn)
          If nApp = 0 Then 'it there was a failure we have to rollback the transaction
            If IsInTrans Then AnnullaTrans()
            dbConn.Close() 'close the connection to the dbs, so we are failing gracefully
            Throw New NTSException(strError)
          End If
          ' If the assigned number differs from the document's, or AggNuma filled strError, the
          ' transaction is undone and the error text is prefixed "*N*". The assigned number is
          ' written into et_numdoc: for example, et_numdoc 12 and a return of 13 leave 13 in the
          ' row, and the method returns False.
          If nApp <> NTSCInt(.Item("et_numdoc")) OrElse strError <> "" Then
            If IsInTrans Then AnnullaTrans()
            strError = "*N*" & strError
            ds.Tables("TESTA").Rows(0).Item("et_numdoc") = nApp
            Return False
          End If
          ' Kind "T" also advances counter "U" with the same series, year and number. The return
          ' values of these two calls are not checked.
          If NTSCStr(.Item("et_tipork")) = "T" Then
            LegNuma(NTSCStr(.Item("codditt")), "U", NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_anno")), True, dbConn)
            AggNuma(NTSCStr(.Item("codditt")), "U", NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_anno")), NTSCInt(.Item("et_numdoc")), False, False, strError, dbConn)
          End If
        End If
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaDocumento_AggiornaNumerazioneProtocollo
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="bAggnumprot"></param>
  ''' <param name="strError"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_AggiornaNumerazioneProtocollo(ByRef ds As DataSet, ByVal bAggnumprot As Boolean, ByRef strError As String, ByRef dbConn As DbConnection) As Boolean
    Dim nApp As Integer = 0
    ' The default letter is one space, so with no et_alfpro the counter series is "A" plus a space
    ' plus three digits.
    Dim strAlf As String = "".PadLeft(1)
    Try
      If bAggnumprot = False Then Return True
      With ds.Tables("TESTA").Rows(0) 'testata
        ' et_alfpro replaces the default only when it is not null and not blank.
        If Not .Item("et_alfpro").Equals(DBNull.Value) AndAlso NTSCStr(.Item("et_alfpro")).Trim <> "" Then strAlf = NTSCStr(.Item("et_alfpro"))
        ' The protocol counter series is "A", the letter, then the VAT register padded to three
        ' digits; for example, blank et_alfpro and register 2 give "A 002". With register 0, the
        ' series is "A 000" and the next number comes from LegNuma instead of et_numprot.
        If NTSCInt(.Item("et_nregiva")) = 0 Then
          nApp = LegNuma(NTSCStr(.Item("codditt")), "P", "A" & strAlf & "000", NTSCInt(.Item("et_anno")), True, dbConn)
          nApp = AggNuma(NTSCStr(.Item("codditt")), "P", "A" & strAlf & "000", NTSCInt(.Item("et_anno")), nApp, True, False, strError, dbConn)
        Else
          nApp = AggNuma(NTSCStr(.Item("codditt")), "P", "A" & strAlf & NTSCInt(.Item("et_nregiva")).ToString("000"), NTSCInt(.Item("et_anno")), NTSCInt(.Item("et_numprot")), True, False, strError, dbConn)
        End If
        If nApp = 0 Then 'it there was a failure we have to rollback the transaction
          If IsInTrans Then AnnullaTrans()
          dbConn.Close() 'close the connection to the dbs, so we are failing gracefully
          Throw New NTSException(strError)
        End If
        ' The row is left holding the protocol number that AggNuma actually assigned.
        If nApp <> NTSCInt(.Item("et_numprot")) Then .Item("et_numprot") = nApp
      End With
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Method SalvaOrdine_AggiornaUltagg
  ''' </summary>
  ''' <param name="ds"></param>
  ''' <param name="strTesta"></param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaOrdine_AggiornaUltagg(ByRef ds As DataSet, ByVal strTesta As String, ByRef dbConn As DbConnection) As Boolean
    Dim nApp As Integer = 0
    Dim strSQL As String = ""
    Try
      With ds.Tables("TESTA").Rows(0) 'testata
        ' The caller supplies the table name. For kind "T", rows of kind "U" with the same year,
        ' series and number are stamped as well.
        strSQL = "UPDATE " & strTesta & " SET tm_ultagg = " & CDataOraSQL(Date.Now.ToString) _
          & " WHERE (tm_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & If(NTSCStr(.Item("et_tipork")) = "T", " OR tm_tipork = 'U') ", ") ") _
          & " AND tm_anno = " & CDblSQL(.Item("et_anno")) _
          & " AND tm_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
          & " AND tm_numdoc = " & CDblSQL(.Item("et_numdoc")) _
          & " AND codditt = " & CStrSQL(NTSCStr(.Item("codditt")))
        nApp = Execute(strSQL, , dbConn)
      End With
      ' Only a return of -1 from Execute counts as failure; an update that matches no rows still
      ' returns True.
      If nApp = -1 Then
        If IsInTrans Then AnnullaTrans()
        dbConn.Close() 'close the connection to the dbs, so we are failing gracefully
        Throw New NTSException(oApp.Tr(Me, 127791221370000000, "Si è verificato un errore in fase aggiornamento data ultimo aggiornamento in testata Documento: Documento non salvato"))
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

End Class
