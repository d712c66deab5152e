Option Strict Off
Option Explicit On

''' <summary>
''' The forced closing at balance of the production commitments (IP) still open on production orders (OP) that a
''' production load closed at balance, and of their pick notes (NP), asked by CLEVEBOLL.CheckIpApertiSuOpChiusi after
''' the load's save: the notes first (ChiudiNpAperteSuIpDaChiudere), the commitments only when every note closed
''' (ChiudiIpApertiSuOpChiusiCollegati). Each row closed gets elaborato 'S'; those left open keep 'N', their error in the
''' caller's log.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>
  ''' The pick note rows of the commitments dttOnlyIp (the data class's GetNpSuIp: mm_anno, mm_serie, mm_numdoc, mm_riga,
  ''' elaborato), each once, go into dttAmbDti and are closed at balance (CLDMGDOCU.ChiudiNpASaldo): elaborato 'S' those
  ''' closed (or fulfilled already), 'N' the others. False when one was not closed or the notes of a commitment could
  ''' not be read.
  ''' </summary>
  Public Overridable Function ChiudiNpAperteSuIpDaChiudere(ByVal dttOnlyIp As DataTable, ByRef dttAmbDti As DataTable) As Boolean
    Dim bOk As Boolean = True
    Try
      If dttAmbDti Is Nothing Then dttAmbDti = New DataTable
      ' GetNpSuIp belongs to the production documents' data class (141 CLDVEBOLL, the one CLEVEBOLL hands this base).
      Dim oCldProd As Object = oCldDocu
      For Each dtrIp As DataRow In dttOnlyIp.Rows
        Dim dttNp As DataTable = oCldProd.GetNpSuIp(strDittaCorrente, NTSCInt(dtrIp!mo_anno), NTSCStr(dtrIp!mo_serie), NTSCInt(dtrIp!mo_numord), NTSCInt(dtrIp!mo_riga))
        If dttNp Is Nothing Then bOk = False : Continue For
        If dttAmbDti.Columns.Count = 0 Then dttAmbDti.Merge(dttNp.Clone)
        ' A commitment comes once for each row of the load on its order: its notes are taken once.
        For Each dtrNp As DataRow In dttNp.Rows
          If dttAmbDti.Select("mm_anno = " & NTSCInt(dtrNp!mm_anno) & " AND mm_serie = " & CStrSQL(dtrNp!mm_serie) & " AND mm_numdoc = " & NTSCInt(dtrNp!mm_numdoc) &
                              " AND mm_riga = " & NTSCInt(dtrNp!mm_riga)).Length = 0 Then dttAmbDti.ImportRow(dtrNp)
        Next
      Next

      For Each dtrNp As DataRow In dttAmbDti.Select("elaborato = 'N'")
        Try
          If oCldDocu.ChiudiNpASaldo(strDittaCorrente, NTSCInt(dtrNp!mm_anno), NTSCStr(dtrNp!mm_serie), NTSCInt(dtrNp!mm_numdoc), NTSCInt(dtrNp!mm_riga)) Then
            dtrNp!elaborato = "S"
          Else
            bOk = False
          End If
        Catch ex As Exception
          LogWrite(ex.Message, False)
          bOk = False
        End Try
      Next
      Return bOk
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The commitment rows dttOnlyIp (mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, elaborato; a row may come more
  ''' than once) closed at balance (CLDMGDOCU.ChiudiIpASaldo): elaborato 'S' those closed, 'N' the others; False when one
  ''' was not closed.
  ''' </summary>
  Public Overridable Function ChiudiIpApertiSuOpChiusiCollegati(ByVal dttOnlyIp As DataTable) As Boolean
    Dim bOk As Boolean = True
    Try
      For Each dtrIp As DataRow In dttOnlyIp.Select("elaborato = 'N'")
        Try
          If oCldDocu.ChiudiIpASaldo(strDittaCorrente, NTSCStr(dtrIp!mo_tipork), NTSCInt(dtrIp!mo_anno), NTSCStr(dtrIp!mo_serie),
                                     NTSCInt(dtrIp!mo_numord), NTSCInt(dtrIp!mo_riga)) Then
            dtrIp!elaborato = "S"
          Else
            bOk = False
          End If
        Catch ex As Exception
          LogWrite(ex.Message, False)
          bOk = False
        End Try
      Next
      Return bOk
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
