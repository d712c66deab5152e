Option Strict Off
Option Explicit On

''' <summary>
''' The transport charges (et_speacc, et_speaccv) a document takes when it imports notes (CLEVEBOLL.ImportaNote):
''' the first note's are copied into the head; the document's option CumulaSpeseTraspInEvasNote says what the
''' others add: 0 nothing, 1 each later note's charges (SommaSpeseTrasporto), 2 those of the orders the notes'
''' rows took, each order once (CalcolaSpeseTrasportoDaOrdiniCollegati), in place of the notes'.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>The option CumulaSpeseTraspInEvasNote of the heir that reads it (CLEVEBOLL), 0 for the others.</summary>
  Protected Overridable Function OpzioneCumulaSpeseTraspNote() As Integer
    Dim fi As Reflection.FieldInfo = Me.GetType.GetField("CumulaSpeseTraspInEvasNote")
    Return If(fi Is Nothing, 0, NTSCInt(fi.GetValue(Me)))
  End Function

  ''' <summary>
  ''' The head's transport charges set from dSpese and dSpesev (in the document's currency) as the first note's are
  ''' copied: the currency amount always, the office amount when the document has no currency or no currency amount.
  ''' </summary>
  Protected Overridable Sub ImpostaSpeseTrasporto(ByVal dSpese As Decimal, ByVal dSpesev As Decimal)
    With dttET.Rows(0)
      !et_speaccv = dSpesev
      If NTSCInt(!et_valuta) = 0 OrElse NTSCDec(!et_speaccv) = 0 Then !et_speacc = dSpese
    End With
  End Sub

  ''' <summary>
  ''' A note imported after the first (dtrNota, its testprb row): with CumulaSpeseTraspInEvasNote 1 its transport
  ''' charges (tm_speacc, tm_speaccv) are added to the head's.
  ''' </summary>
  Public Overridable Function SommaSpeseTrasporto(ByVal dtrNota As DataRow) As Boolean
    Try
      If OpzioneCumulaSpeseTraspNote() <> 1 Then Return True
      With dttET.Rows(0)
        ImpostaSpeseTrasporto(NTSCDec(!et_speacc) + NTSCDec(dtrNota!tm_speacc), NTSCDec(!et_speaccv) + NTSCDec(dtrNota!tm_speaccv))
      End With
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' After the notes dttNote (their testprb rows) are imported: with CumulaSpeseTraspInEvasNote 2 the head's
  ''' transport charges are those of the orders (testord td_speacc, td_speaccv) that the notes' rows took
  ''' (their rows, movprb mm_ortipo .. mm_ornum), each order counted once; notes that took no order keep theirs.
  ''' </summary>
  Public Overridable Function CalcolaSpeseTrasportoDaOrdiniCollegati(ByVal dttNote As DataTable) As Boolean
    Try
      If OpzioneCumulaSpeseTraspNote() <> 2 OrElse dttNote Is Nothing Then Return True
      Dim lstOrdini As New List(Of String)
      Dim dSpese As Decimal = 0, dSpesev As Decimal = 0
      For Each dtrNota As DataRow In dttNote.Rows
        If dtrNota.RowState = DataRowState.Deleted Then Continue For
        Dim dttOrd As DataTable = oCldDocu.OpenRecordsetPar("SELECT DISTINCT mm_ortipo, mm_oranno, mm_orserie, mm_ornum, td_speacc, td_speaccv" &
                                                            " FROM movprb INNER JOIN testord ON testord.codditt = movprb.codditt AND td_tipork = mm_ortipo" &
                                                            " AND td_anno = mm_oranno AND td_serie = mm_orserie AND td_numord = mm_ornum" &
                                                            " WHERE movprb.codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 AND mm_ornum <> 0",
                                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(dtrNota!tm_tipork), NTSCInt(dtrNota!tm_anno),
                                                            NTSCStr(dtrNota!tm_serie), NTSCInt(dtrNota!tm_numdoc))
        For Each dtrOrd As DataRow In dttOrd.Rows
          Dim strOrdine As String = NTSCStr(dtrOrd!mm_ortipo) & "|" & NTSCInt(dtrOrd!mm_oranno) & "|" & NTSCStr(dtrOrd!mm_orserie) & "|" & NTSCInt(dtrOrd!mm_ornum)
          If lstOrdini.Contains(strOrdine) Then Continue For
          lstOrdini.Add(strOrdine)
          dSpese += NTSCDec(dtrOrd!td_speacc)
          dSpesev += NTSCDec(dtrOrd!td_speaccv)
        Next
      Next
      If lstOrdini.Count > 0 Then ImpostaSpeseTrasporto(dSpese, dSpesev)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
