' Builds the text of invoice rows generated from contract renewals: the caller says whether the
' row is the head row, a following row or a counters row, and DeterminaDescrizione picks the
' matching description and note template from the renewal record. DeterminaDescrizioneNew expands
' the bracketed tags in those templates with values from the renewal, the contract row and the
' article table. For ordinary rows DeterminaDescrizione also composes a free description and
' splits it into 40-character chunks. Results are left in class-level string fields, and the
' Boolean results only signal success.
Imports SytaVan.CLN__STD

Partial Public Class CLECSFACA
  Inherits CLE__BASN

#Region " Dichiarazioni "

  ''' <summary> 
  '''   Determina quale descrizione inserire sulla riga testo dipendentemente dal tipo: 
  '''   Rinnovo/Riga Contatori. 
  ''' </summary>
  ''' <remarks>
  ''' Parametri:
  ''' bPrimaRiga, indica che è la prima riga del rinnovo; 
  ''' bRigaContatori, indica che è la riga con i contatori aggiuntivi.
  '''      RETURN: True = Elaborazione eseguita; False = Uscita con Errore.
  ''' </remarks>
  Public Overridable Function DeterminaDescrizione(ByVal bPrimaRiga As Boolean, _
                                                   ByVal bRigaContatori As Boolean, _
                                                   ByRef dtrRinnovi As DataRow, _
                                                   ByRef dtrRighe As DataRow, _
                                                   ByRef dttArtico As DataTable, _
                                                   ByVal nRigaContatore As Integer) As Boolean

    Dim nTmp As Integer = 0

    Dim coll As ArrayList
    Dim oOut As Object
    Dim args() As Object

    Try

      oOut = Nothing

      ' definisce gli argomenti della funzione
      args = New Object() {bPrimaRiga, bRigaContatori, dtrRinnovi, dtrRighe, dttArtico, nRigaContatore}

      ' The arguments travel in an ArrayList so that a custom implementation can replace them;
      ' positions 2 to 4 hold dtrRinnovi, dtrRighe and dttArtico, as in args.
      coll = New ArrayList(args)

      ' When a custom implementation handles the call, its possibly replaced rows and table are
      ' copied back to the ByRef parameters and its result replaces the standard logic below.
      If CheckInvokeCustomFunction(CustomClass, _
                                   Me, _
                                   System.Reflection.MethodBase.GetCurrentMethod, _
                                   coll, _
                                   oOut) Then

        dtrRinnovi = CType(coll.Item(2), DataRow)
        dtrRighe = CType(coll.Item(3), DataRow)
        dttArtico = CType(coll.Item(4), DataTable)

        DeterminaDescrizione = CBool(oOut)

        Exit Function

      End If


      ' Both template fields are reset so that the text of a previous call never carries over to
      ' this row.
      strDescrNew = ""
      strNoteNew = ""

      If bPrimaRiga Then  ' testata

        strDescrNew = NTSCStr(dtrRinnovi!tb_testofaca1)
        strNoteNew = NTSCStr(dtrRinnovi!tb_testofaca1n)

      Else
        If bRigaContatori = False Then     ' seconda altrimenti terza descr
          strDescrNew = NTSCStr(dtrRinnovi!tb_testofaca2)
          strNoteNew = NTSCStr(dtrRinnovi!tb_testofaca2n)

        Else                ' descrizione della riga dei contatori

          strDescrNew = NTSCStr(dtrRinnovi!tb_testofaca3)
          strNoteNew = NTSCStr(dtrRinnovi!tb_testofaca3n)

        End If

      End If

      ' Tag expansion runs only when there is template text, and it rewrites strDescrNew and
      ' strNoteNew in place.
      If strDescrNew <> "" Or strNoteNew <> "" Then
        ' sostituisce e valorizza  strDescrNew strNoteNew
        DeterminaDescrizioneNew(bPrimaRiga, _
                                   bRigaContatori, _
                                   dtrRinnovi, _
                                   dtrRighe, _
                                   dttArtico)
      Else
        strNoteNew = ""
      End If

      '  strDescrNew e strNoteNew sono valorizzate

      If bRigaContatori Then

        ' Counters rows only set strTmp and stop here: either strMM_DESCR or one of the four
        ' strDatiDescr fields, chosen by nRigaContatore 0 to 3; any other index leaves strTmp
        ' unchanged.
        If Not bStampaContatoriInDoc Then
          strTmp = strMM_DESCR
        Else
          Select Case nRigaContatore
            Case 0
              strTmp = strDatiDescr1
            Case 1
              strTmp = strDatiDescr2
            Case 2
              strTmp = strDatiDescr3
            Case 3
              strTmp = strDatiDescr4
          End Select
        End If

        DeterminaDescrizione = True
        Exit Function

      End If

      strDescr = ""
      strDescr1 = ""
      strDescr2 = ""

      ' The head row uses the renewal's own description when there is one, otherwise the article's
      ' description and internal description joined by spaces.
      If bPrimaRiga Then

        If NTSCStr(dtrRinnovi!nnr_descanf) <> "" Then

          strDescr = Trim(NTSCStr(dtrRinnovi!nnr_descanf))

        End If

      End If

      If bPrimaRiga Then

        If NTSCStr(dtrRinnovi!nnr_descanf) = "" Then

          If NTSCStr(dttArtico.Rows(0).Item("ar_descr")) <> "" Then
            strDescr = strDescr & Trim(NTSCStr(dttArtico.Rows(0).Item("ar_descr"))) & " "
          End If

          If NTSCStr(dttArtico.Rows(0).Item("ar_desint")) <> "" Then
            strDescr = strDescr & Trim(NTSCStr(dttArtico.Rows(0).Item("ar_desint"))) & " "
          End If

        End If
      End If

      ' Following rows chain the row description, the article description, "(ART: code)" and "(M:
      ' serial)", adding each part only when it is not empty.
      If bPrimaRiga = False Then   ' righe

        If NTSCStr(dtrRighe!nnr_descanf) <> "" Then

          strDescr = Trim(NTSCStr(dtrRighe!nnr_descanf)) & " "

        End If

        If NTSCStr(dttArtico.Rows(0).Item("ar_descr")) <> "" Then
          strDescr = strDescr & Trim(NTSCStr(dttArtico.Rows(0).Item("ar_descr"))) & " "
        End If

        If NTSCStr(dtrRighe!nnr_codart) <> "" Then

          strDescr = strDescr & "(ART: " & Trim(NTSCStr(dtrRighe!nnr_codart)) & ") "

        End If

        If Trim(NTSCStr(dtrRighe!nnr_matric)) = "" Then
        Else
          strDescr = strDescr & "(M: " & Trim(NTSCStr(dtrRighe!nnr_matric)) & ")"

        End If

      End If

      ' caratteri di nuova riga
      strDescr = Replace(strDescr, vbLf, Chr(230))
      ' LF is replaced first, so a CR LF pair ends up as Chr(240) followed by Chr(230).
      strDescr = Replace(strDescr, vbCr, Chr(240))

      strDescr = Trim(strDescr)

      ' Runs of 2 to 10 spaces are collapsed longest first; for example, 12 spaces become 3 after
      ' the 10-space pass and then 1 after the 3-space pass.
      For nTmp = 10 To 2 Step -1

        strDescr = Replace(strDescr, "".PadLeft(nTmp, " "c), " ")

      Next

      If Len(strDescr) > 40 And InStr(1, Left(strDescr, 40), " ") <> 0 Then

        strDescr1 = Trim(StrReverse(Mid(StrReverse(Mid(strDescr, 1, 40)), _
                                        InStr(1, StrReverse(Mid(strDescr, 1, 40)), " "))))

        strDescr2 = Trim(Mid(strDescr, Len(strDescr1) + 1))

      Else

        strDescr1 = Trim(Mid(strDescr, 1, 40))
        strDescr2 = Trim(Mid(strDescr, 41))

      End If

      If bPrimaRiga Then
        ' The period is appended before the split, so for the head row the short dates from
        ' strDatini and strDatfin count toward the 40-character chunks.
        strDescr = strDescr & " (dal " & NTSCDate(strDatini).ToShortDateString & _
                              " al " & NTSCDate(strDatfin).ToShortDateString & ")"
      End If

      strDescr = Trim(strDescr)
      strDescr1 = ""
      strDescr2 = ""
      strDescr3 = ""

      ' A word-boundary split is used when the text is longer than 40 characters and its first
      ' space falls within them. Reversing the first 40 characters and searching for a space finds
      ' the last space, and everything before it becomes strDescr1. For example, with the last
      ' space at position 35, strDescr1 is characters 1 to 34 and strDescr2 starts at 35, trimmed.
      If Len(strDescr) > 40 And InStr(1, strDescr, " ") <> 0 And InStr(1, strDescr, " ") <= 40 Then

        strDescr1 = Trim(StrReverse(Mid(StrReverse(Mid(strDescr, 1, 40)), _
                                       InStr(1, StrReverse(Mid(strDescr, 1, 40)), " "))))
        ' With bDescrizioneInDesint the remainder is split again: the next 40 characters go to
        ' strDescr2 and the rest to strDescr3.
        If Not bDescrizioneInDesint Then
          strDescr2 = Trim(Mid(strDescr, Len(strDescr1) + 1))
        Else
          ' ho messo in Desint dati della riga del contratto; stavolta si dividono su due righe
          strDescr2 = Trim(Mid(strDescr, Len(strDescr1) + 1, 40))
          strDescr3 = Trim(Mid(strDescr, Len(strDescr1) + 41))
        End If

      Else

        ' With no usable space the text is cut at fixed positions: 1 to 40, then 41 to 80 and 81
        ' onward, or all of 41 onward when strDescr3 is not used.
        strDescr1 = Trim(Mid(strDescr, 1, 40))

        If Not bDescrizioneInDesint Then

          strDescr2 = Trim(Mid(strDescr, 41))

        Else

          strDescr2 = Trim(Mid(strDescr, 41, 40))
          strDescr3 = Trim(Mid(strDescr, 81))

        End If

      End If

      DeterminaDescrizione = True

    Catch ex As Exception

      ' If the error is raised as a remote event instead of thrown, the function returns False. An
      ' empty dttArtico also ends up here, because Rows(0) is read for every following row and for
      ' a head row without its own description.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If

    End Try

  End Function

  Public Overridable Function DeterminaDescrizioneNew(ByVal bPrimaRiga As Boolean, _
                                   ByVal bRigaContatori As Boolean, _
                                   ByRef dtrRinnovi As DataRow, _
                                   ByRef dtrRighe As DataRow, _
                                   ByRef dttArtico As DataTable) As Boolean

    Dim intPos As Integer = 0, intPos2 As Integer = 0, intQ As Integer = 0
    Dim Daso As String = ""
    Dim strSQL As String = ""
    Dim intTemp As Integer
    Dim x As Integer = 0

    Try

      ' The same parser runs twice, first on the description and then on the note. It works on a
      ' copy in strSQL that is written back at the end of each pass.
      For x = 1 To 2
        'x=1 strDESCRNew
        'x=2 strNoteNew
        If x = 1 Then strSQL = strDESCRNew Else strSQL = strNoteNew
        intPos = strSQL.IndexOf("[")
        Do While intPos > -1
          intPos2 = strSQL.IndexOf("]", intPos + 1)
          ' An unclosed "[" stops the scan. The text is kept as it is, with the description capped
          ' at 40 characters.
          If intPos2 = -1 Then
            If x = 1 Then
              strDESCRNew = strSQL.PadRight(40).Substring(0, 40).Trim
            Else
              strNoteNew = strSQL
            End If

            Exit Do
          End If

          ' Daso holds the whole tag including its brackets, and intQ keeps its length so the
          ' position where scanning resumes can be worked out.
          Daso = strSQL.Substring(intPos, intPos2 + 1 - intPos)
          intQ = Daso.Length

          Try
            ' Tags match regardless of case. An unknown tag matches no Case, so it is put back
            ' unchanged.
            Select Case Daso.ToUpper
              Case "[C_NUM]"
                intTemp = NTSCInt(dtrRinnovi.Item("nnc_numcontr"))
                Daso = intTemp.ToString("0")
              Case "[C_DATINI]"
                Daso = NTSCDate(dtrRinnovi.Item("nnc_datadec1")).ToShortDateString
              Case "[C_DATFIN]"
                Daso = NTSCDate(dtrRinnovi.Item("nnc_datascan")).ToShortDateString
              Case "[C_ARCODART]"
                Daso = NTSCStr(dtrRinnovi.Item("nnc_cartcanas"))
              Case "[C_ARDESCR]"
                Daso = NTSCStr(dttArtico.Rows(0).Item("ar_descr"))
              Case "[C_ARDESINT]"
                Daso = NTSCStr(dttArtico.Rows(0).Item("ar_desint"))
              Case "[C_ARNOTE]"
                Daso = NTSCStr(dttArtico.Rows(0).Item("ar_note"))
              Case "[C_NOTE]"
                Daso = NTSCStr(dtrRinnovi.Item("nnc_note"))
              Case "[R_NUM]"
                intTemp = NTSCInt(dtrRinnovi.Item("nnr_rinnid"))
                Daso = intTemp.ToString("0")
              Case "[R_DESCR]"
                Daso = NTSCStr(dtrRinnovi.Item("nnr_descanf"))
              Case "[R_NOTE]"
                Daso = NTSCStr(dtrRinnovi.Item("nnr_note"))
              Case "[R_DATINI]"
                Daso = NTSCDate(dtrRinnovi.Item("nnr_datadec")).ToShortDateString
              Case "[R_DATFIN]"
                Daso = NTSCDate(dtrRinnovi.Item("nnr_datascad")).ToShortDateString
              Case "[GR_MATRIC]"
                Daso = NTSCStr(dtrRighe.Item("nnr_matric"))
              Case "[GR_ARCODART]"
                Daso = NTSCStr(dtrRighe.Item("nnr_codart"))
              Case "[GR_ARDESCR]"
                Daso = NTSCStr(dtrRighe.Item("ar_descr"))
              Case "[GR_ARDESINT]"
                Daso = NTSCStr(dtrRighe.Item("ar_desint"))
              Case "[GR_ARNOTE]"
                Daso = NTSCStr(dtrRighe.Item("ar_note"))
              Case "[GR_QTA]"
                ' Whole quantities are written without decimals, so 3.00 gives "3"; other
                ' quantities use the application's quantity format.
                If NTSCDec(dtrRighe.Item("nnr_quant")) = NTSCInt(dtrRighe.Item("nnr_quant")) Then
                  Dim decTemp As Decimal = CLN__STD.NTSCDec(dtrRighe.Item("nnr_quant"))
                  Daso = decTemp.ToString("0")
                Else
                  Dim decTemp As Decimal = CLN__STD.NTSCDec(dtrRighe.Item("nnr_quant"))
                  Daso = decTemp.ToString(oApp.FormatQta)
                End If
              Case "[GR_NOTE]"
                Daso = NTSCStr(dtrRighe.Item("nnr_note"))
              Case "[GR_DESFAT]"
                Daso = NTSCStr(dtrRighe.Item("nnr_descanf"))
              Case "[GR_ARCODARTCAN]"
                Daso = NTSCStr(dtrRighe.Item("nnr_cartcanas"))
              Case "[GR_ARDESCRCAN]"
                Daso = NTSCStr(dtrRighe.Item("ar_descrartcan"))
              Case "[GR_ARDESINTCAN]"
                Daso = NTSCStr(dtrRighe.Item("ar_desintartcan"))
              Case "[GR_ARNOTECAN]"
                Daso = NTSCStr(dtrRighe.Item("ar_noteartcan"))
              Case "[F_DESCR1]"
                Daso = strDatiDescr1.Trim
              Case "[F_DESCR2]"
                Daso = strDatiDescr2.Trim
              Case "[F_DESCR3]"
                Daso = strDatiDescr3.Trim
              Case "[F_DESCR4]"
                Daso = strDatiDescr4.Trim
            End Select
          Catch exc As Exception
            ' A failure while reading a value, such as a missing column, removes the tag instead
            ' of stopping the whole text.
            Daso = ""
          End Try

          strSQL = strSQL.Substring(0, intPos) & Daso & strSQL.Substring(intPos2 + 1)
          ' intPos2 + 1 - intQ equals intPos, so scanning resumes right after the inserted value
          ' and a "[" inside a substituted value is never expanded. For example, "N. [C_NUM] del"
          ' with contract 125 gives intPos 3, intPos2 9 and intQ 7, producing "N. 125 del" and
          ' resuming at 6.
          intPos = intPos2 + 1 - intQ + Daso.Length
          Daso = ""
          intPos = strSQL.IndexOf("[", intPos)
        Loop

        If x = 1 Then
          ' A description template of exactly one space is left as it is; any other text is padded
          ' or cut to 40 characters and then trimmed. Notes have no length cap.
          If strDESCRNew <> " " Then
            strDESCRNew = strSQL.PadRight(40).Substring(0, 40).Trim
          End If
        Else
          strNoteNew = strSQL
        End If

      Next
      DeterminaDescrizioneNew = True

    Catch ex As Exception

      ' A pass that has already finished keeps its changes to strDescrNew or strNoteNew even when
      ' a later pass fails.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If

    End Try

  End Function

#End Region

End Class
