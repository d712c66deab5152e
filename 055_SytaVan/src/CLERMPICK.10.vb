' Locates picking movement rows in the shared "MOVPIC" table for a scanned location and picks the
' one that can take the read quantity, and passes delete, lock, lookup, print and route requests
' on to the oCldPick data layer. VerificaUbicazioneInGriglia narrows the candidates through up to
' three filters, then hands each one to VerificaAssegnazioneRiga, which may also change the
' quantity in the caller's data row and the candidate's location. Each method routes its errors
' the same way: GestErrorCallThrow decides between rethrowing and raising a remote event.
Imports SytaVan.CLN__STD
Imports System.Math

Partial Public Class CLERMPICK
  Inherits CLE__BASE

  ''' <summary>
  ''' Search criteria come from the first row of dttDati: article, the ges flags, phase, order, lot,
  ''' size and serial. The result is returned through dtrSelected, which is Nothing when no
  ''' candidate fits. True only means the search ran without error.
  ''' </summary>
  Public Overridable Function VerificaUbicazioneInGriglia(ByVal strUbic As String, ByVal dttDati As DataTable, ByRef dtrSelected As DataRow, ByVal dtrCurrent As DataRow) As Boolean
    Try
      Dim dtrFind() As DataRow

      Dim dtrFind1 As DataRow
      Dim dtrFind2 As DataRow
      ' dttDati must hold at least one row, or Rows(0) throws and the handler below takes over.
      Dim dtrDati As DataRow = dttDati.Rows(0)
      Dim dttMovimenti As DataTable = dsShared.Tables("MOVPIC")

      Dim strUbic2 As String = ""
      ' Phase, order, lot and serial filters apply only when their ges flag is not "N"; size
      ' applies only when given. The location is pasted into the filter text as it is.
      dtrFind = dttMovimenti.Select("mp_codart = " & CStrSQL(NTSCStr(dtrDati("strArt"))) & _
                                " AND xx_status <> 'V' AND mp_ubicaz = '" & strUbic & "'" & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesFase")) <> "N", " AND mp_fase = " & NTSCInt(dtrDati("lFase")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesComm")) <> "N", " AND mp_commeca = " & NTSCInt(dtrDati("lComm")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesLotti")) <> "N", " AND mp_lotto = " & NTSCInt(dtrDati("lLotto")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("strTagl")).Trim <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrDati("strTagl"))), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesMatr")) <> "N", " AND mp_matric = " & CStrSQL(NTSCStr(dtrDati("strMatr"))), "")), _
                                "mp_rigapick, mp_riga")

      ' With no exact location match, the 12-character code is regrouped 2-2-3-3-2 with spaces so
      ' it can be compared with xx_ubica: "ABCDEFGHIJKL" becomes "AB CD EFG HIJ KL". A code
      ' shorter than 12 characters makes Substring throw.
      If dtrFind.Length = 0 Then
        strUbic2 = strUbic.Substring(0, 2) & " " & strUbic.Substring(2, 2) & " " & strUbic.Substring(4, 3) & " " & strUbic.Substring(7, 3) & " " & strUbic.Substring(10, 2)

        ' This second pass only accepts rows with nothing counted yet (mp_quantriscr = 0), and it
        ' matches on the spaced xx_ubica form instead of mp_ubicaz.
        dtrFind = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrDati("strArt"))) & _
                                " AND xx_status <> 'V' AND xx_ubica = " & CStrSQL(strUbic2) & " AND mp_quantriscr = 0 " & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesFase")) <> "N", " AND mp_fase = " & NTSCInt(dtrDati("lFase")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesComm")) <> "N", " AND mp_commeca = " & NTSCInt(dtrDati("lComm")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesLotti")) <> "N", " AND mp_lotto = " & NTSCInt(dtrDati("lLotto")), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("strTagl")).Trim <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrDati("strTagl"))), "")) & _
                                NTSCStr(IIf(NTSCStr(dtrDati("gesMatr")) <> "N", " AND mp_matric = " & CStrSQL(NTSCStr(dtrDati("strMatr"))), "")), _
                                "mp_rigapick, mp_riga")

        ' Last resort: any row of the article that has a blank location or nothing counted yet,
        ' wherever it sits. The parentheses keep the OR from escaping the article and status
        ' conditions. When bAssegnaPerRiga is False, rows are ordered by mp_quant first, so
        ' smaller rows are tried before larger ones.
        If dtrFind.Length = 0 Then
          dtrFind = dsShared.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(NTSCStr(dtrDati("strArt"))) & _
                               " AND xx_status <> 'V' AND (mp_ubicaz = ' ' OR mp_ubicaz = '' or mp_quantriscr = 0)" & _
                               NTSCStr(IIf(NTSCStr(dtrDati("gesFase")) <> "N", " AND mp_fase = " & NTSCInt(dtrDati("lFase")), "")) & _
                               NTSCStr(IIf(NTSCStr(dtrDati("gesComm")) <> "N", " AND mp_commeca = " & NTSCInt(dtrDati("lComm")), "")) & _
                               NTSCStr(IIf(NTSCStr(dtrDati("gesLotti")) <> "N", " AND mp_lotto = " & NTSCInt(dtrDati("lLotto")), "")) & _
                               NTSCStr(IIf(NTSCStr(dtrDati("strTagl")).Trim <> "", " AND mp_tctaglia = " & CStrSQL(NTSCStr(dtrDati("strTagl"))), "")) & _
                               NTSCStr(IIf(NTSCStr(dtrDati("gesMatr")) <> "N", " AND mp_matric = " & CStrSQL(NTSCStr(dtrDati("strMatr"))), "")), _
                               NTSCStr(IIf(bAssegnaPerRiga, "mp_rigapick, mp_riga", "mp_quant, mp_rigapick, mp_riga")))
        End If
      End If

      ' Cleared first so that a search where no candidate is accepted hands Nothing back to the
      ' caller.
      dtrSelected = Nothing

      'prima scansione: con tutti i campi chiave uguali alla riga corrente
      For Each dtrFind1 In dtrFind
        ' Preference goes to a candidate identical to the current grid row on every key field,
        ' including both location columns, so a repeated read stays on the same line.
        If NTSCStr(dtrCurrent("mp_codart")) = NTSCStr(dtrFind1("mp_codart")) AndAlso _
           NTSCStr(dtrCurrent("mp_ubicaz")) = NTSCStr(dtrFind1("mp_ubicaz")) AndAlso _
           NTSCInt(dtrCurrent("mp_fase")) = NTSCInt(dtrFind1("mp_fase")) AndAlso _
           NTSCInt(dtrCurrent("mp_commeca")) = NTSCInt(dtrFind1("mp_commeca")) AndAlso _
           NTSCInt(dtrCurrent("mp_lotto")) = NTSCInt(dtrFind1("mp_lotto")) AndAlso _
           NTSCStr(dtrCurrent("mp_tctaglia")) = NTSCStr(dtrFind1("mp_tctaglia")) AndAlso _
           NTSCStr(dtrCurrent("mp_matric")) = NTSCStr(dtrFind1("mp_matric")) AndAlso _
           NTSCStr(dtrCurrent("xx_ubica")) = NTSCStr(dtrFind1("xx_ubica")) Then
          ' This call can write the candidate's mp_ubicaz and lower dQta in dttDati's first row
          ' before the next candidate is tried.
          dtrSelected = VerificaAssegnazioneRiga(dtrCurrent, dtrFind1, dttDati.Rows(0), strUbic)
          If Not dtrSelected Is Nothing Then Exit For
        End If
      Next

      ' Fallback: the first candidate in sort order that accepts the quantity. Rows already
      ' rejected in the first pass are tested again here.
      If dtrSelected Is Nothing Then
        For Each dtrFind2 In dtrFind
          dtrSelected = VerificaAssegnazioneRiga(dtrCurrent, dtrFind2, dttDati.Rows(0), strUbic)
          If Not dtrSelected Is Nothing Then Exit For
        Next
      End If

      ' Clears only the local reference; the row in dttDati is untouched.
      dtrDati = Nothing

      VerificaUbicazioneInGriglia = True
    Catch ex As Exception
      ' In the non-throwing branch the function falls through and returns the Boolean default,
      ' False. The same pattern follows every other method here.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Accepts dtrRow when its room, mp_quant minus mp_quantriscr, covers dQta. For example, quant
  ''' 10, counted 7 and dQta 3 gives 10 &gt;= 10, so the row is accepted; dQta 4 is rejected unless
  ''' the residual rule below applies.
  ''' </summary>
  Public Overridable Function VerificaAssegnazioneRiga(ByVal dtrCurrent As DataRow, ByVal dtrRow As DataRow, ByVal dtrDati As DataRow, ByVal strUbic As String) As DataRow
    ' Set before the Try, so a rejected row and a caught error both return Nothing.
    VerificaAssegnazioneRiga = Nothing
    Try
      If NTSCDec(dtrRow("mp_quant")) >= NTSCDec(dtrRow("mp_quantriscr")) + NTSCDec(dtrDati("dQta")) Then
        'prendiamo in tutto la riga
        VerificaAssegnazioneRiga = dtrRow
        ' A location of twelve dashes makes the row take xx_ubica as its mp_ubicaz. The row is
        ' changed in place before the caller uses it.
        If strUbic = "".PadRight(12, "-"c) Then
          dtrRow("mp_ubicaz") = dtrRow("xx_ubica")
        End If
      Else
        'prendiamo il resto
        If bCompletaResiduoMinoreDi1SeRiscontratoQta1 = True AndAlso NTSCDec(dtrRow("mp_quant")) - NTSCDec(dtrRow("mp_quantriscr")) < 1 AndAlso NTSCDec(dtrDati("dQta")) = 1 Then
          ' This writes into the caller's dttDati row, so the reduced quantity is what gets
          ' recorded afterwards.
          dtrDati("dQta") = NTSCDec(dtrRow("mp_quant")) - NTSCDec(dtrRow("mp_quantriscr"))
          VerificaAssegnazioneRiga = dtrRow
          If strUbic = "".PadRight(12, "-"c) Then
            dtrRow("mp_ubicaz") = dtrRow("xx_ubica")
          End If

        End If
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' The picking id comes from the first row of TESTPIC, which must exist. False from the data
  ''' layer returns False at once.
  ''' </summary>
  Public Overridable Function Cancella() As Boolean
    Try
      If Not oCldPick.Cancella(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick"))) Then
        Return False
      End If

      Cancella = True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Returns the data layer's answer unchanged.
  ''' </summary>
  Public Overridable Function BloccaUdC(ByVal strUdc As String) As Boolean
    Try
      BloccaUdC = oCldPick.BloccaUdC(strDittaCorrente, strUdc)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Ignores dtrRow and reports success; derived classes can override it to add their own per-row
  ''' steps.
  ''' </summary>
  Public Overridable Function Completa_DatiRiga_Pers(ByVal dtrRow As System.Data.DataRow) As Boolean
    'modificabile
    Return True
  End Function

  ''' <summary>
  ''' lValuta and strScorpo are set only from the first returned row. With no rows the method
  ''' returns False and leaves both untouched.
  ''' </summary>
  Public Overridable Function GetScorpoValuta(ByVal strTipoDoc As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef lValuta As Integer, ByRef strScorpo As String) As Boolean
    Dim dttDocGen As DataTable = Nothing

    Try
      Call oCldPick.GetDocumentoGenerato(strDittaCorrente, strTipoDoc, lAnno, strSerie, lNum, dttDocGen)
      ' dttDocGen starts as Nothing, so it must be filled by the call above for Rows to be read.
      If dttDocGen.Rows.Count > 0 Then
        lValuta = NTSCInt(dttDocGen.Rows(0)("tm_valuta"))
        strScorpo = NTSCStr(dttDocGen.Rows(0)("tm_scorpo"))
      Else
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Passes strChild straight to the data layer and returns nothing, so failures only surface
  ''' through the handler.
  ''' </summary>
  Public Overridable Sub RunQueryBeforePrint(ByVal strChild As String)

    Try
      oCldPick.RunQueryBeforePrint(strDittaCorrente, strChild)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try

  End Sub

  Public Overridable Function EliminaPacco(ByVal strPacco As String) As Boolean
    Try
      ' The package code arrives as text and is converted with NTSCInt before it is passed on.
      EliminaPacco = oCldPick.EliminaPaccoPicking(strDittaCorrente, NTSCInt(strPacco))
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Delegates to the two-string overload with both arguments empty.
  ''' </summary>
  Public Overridable Function GeneraPercorso() As Boolean
    Try
      GeneraPercorso = GeneraPercorso("", "")
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

End Class
