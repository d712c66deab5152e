Option Strict Off
Option Explicit On

''' <summary>
''' The row hooks the heirs (141 CLEVEBOLL) override and call first: a job typed in a row checked and described, a
''' warehouse typed in a row giving the row its subcontracting flag (as the document's opening query does), a row
''' taken up by another document kept from deletion, a kit's components written after it, and what follows a row's change
''' or deletion.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>The job (commessa) typed in a row: it must exist (commess); its description goes to xxo_commeca. 0 clears it.</summary>
  Public Overridable Function BeforeColUpdate_CORPO_ec_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim strDescr As String = ""
    Dim dttComm As New DataTable
    Try
      If NTSCInt(e.ProposedValue) <> 0 AndAlso Not ocldBase.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "COMMESS", "N", strDescr, dttComm, "", "", "") Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989790849531250, "Codice commessa |" & NTSCInt(e.ProposedValue).ToString & "| non corretto")))
        e.ProposedValue = e.Row("ec_commeca")
        Return False
      End If
      If e.Row.Table.Columns.Contains("xxo_commeca") Then e.Row("xxo_commeca") = strDescr
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The VAT code of a row, typed or the article's: it must exist (tabciva); its description goes to xxo_codiva. 0 clears it.</summary>
  Public Overridable Function BeforeColUpdate_CORPO_ec_codiva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ValCodice(e, "CIVA", "xxo_codiva", oApp.Tr(Me, 500000000000000004, "Codice IVA |" & NTSCInt(e.ProposedValue).ToString & "| non corretto"), "N")
  End Function

  ''' <summary>The job of a row changed: the row's update (CorpoAfterUpdate) carries it to the rows depending on it.</summary>
  Public Overridable Function AfterColUpdate_CORPO_ec_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    bCambioCommessa = True
    Return True
  End Function

  ''' <summary>The warehouse typed in a row: its subcontracting flag (tabmaga tb_flclavo) and description, as the document's opening gives them.</summary>
  Public Overridable Function AfterColUpdate_CORPO_ec_magaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return SettaDatiMagazRiga(e.Row, NTSCInt(e.ProposedValue), "")
  End Function

  ''' <summary>The second warehouse typed in a row: its flag and description in xxo_flclavo2 / xxo_magaz2.</summary>
  Public Overridable Function AfterColUpdate_CORPO_ec_magaz2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return SettaDatiMagazRiga(e.Row, NTSCInt(e.ProposedValue), "2")
  End Function

  ''' <summary>
  ''' Warehouse nMagaz of row dtrEC (strSuff "" the first, "2" the second): xxo_flclavo&lt;strSuff&gt; takes its subcontracting
  ''' flag (C customer's goods, F at a subcontractor, X both), xxo_magaz&lt;strSuff&gt; its description when the rows have it; from
  ''' the cached warehouses, else from tabmaga. Blank when no warehouse.
  ''' </summary>
  Protected Function SettaDatiMagazRiga(ByVal dtrEC As DataRow, ByVal nMagaz As Integer, ByVal strSuff As String) As Boolean
    Dim strFlclavo As String = "", strDescr As String = ""
    Try
      If nMagaz <> 0 Then
        Dim dtrMaga As DataRow = GetTabmagaRow(nMagaz)
        If dtrMaga Is Nothing Then
          Dim dttMaga As New DataTable
          If ocldBase.ValCodiceDb(nMagaz.ToString, strDittaCorrente, "TABMAGA", "N", strDescr, dttMaga, "", "", "") AndAlso dttMaga.Rows.Count > 0 Then dtrMaga = dttMaga.Rows(0)
        End If
        If dtrMaga IsNot Nothing Then
          strFlclavo = NTSCStr(dtrMaga!tb_flclavo)
          strDescr = NTSCStr(dtrMaga!tb_desmaga)
        End If
      End If
      If dtrEC.Table.Columns.Contains("xxo_flclavo" & strSuff) Then dtrEC("xxo_flclavo" & strSuff) = strFlclavo
      If dtrEC.Table.Columns.Contains("xxo_magaz" & strSuff) Then dtrEC("xxo_magaz" & strSuff) = strDescr
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Row nRow may be deleted unless another document already took it up: an order row evaded in part or in full
  ''' (ec_quaeva), a row of a note whose goods a later document took (ec_inarquaeva). False for no row.
  ''' </summary>
  Public Overridable Function CorpoTestPreCancella(ByVal nRow As Integer) As Boolean
    Try
      If nRow < 0 OrElse nRow >= dttEC.Rows.Count Then Return False
      Dim dtr As DataRow = dttEC.Rows(nRow)
      If dtr.RowState = DataRowState.Deleted Then Return False
      For Each strCol As String In New String() {"ec_quaeva", "ec_inarquaeva"}
        If dttEC.Columns.Contains(strCol) AndAlso NTSCDec(dtr(strCol)) <> 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000027001, "Impossibile eliminare la riga |" & NTSCInt(dtr!ec_riga) & "|: è già stata evasa da un altro documento (quantità evasa |" & NTSCDec(dtr(strCol)).ToString & "|).")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Row nRow was added and checked (RecordSalva; the totals follow): a kit (ec_flkit A or S, as 132 CLECRGSOF's) gets its
  ''' components as rows of their own after it (ScriviRigheKit).
  ''' </summary>
  Public Overridable Function CorpoAfterInsert(ByVal nRow As Integer) As Boolean
    Dim dtrEC As DataRow = dttEC.Rows(nRow)
    If NTSCStr(dtrEC!ec_flkit) = "A" OrElse NTSCStr(dtrEC!ec_flkit) = "S" Then Return ScriviRigheKit(dtrEC)
    Return True
  End Function

  ''' <summary>
  ''' The components of kit row dtrEC (artkit), as 132 CLECRGSOF's: none found is told and the kit stays alone; each is
  ''' written by ScriviRigaKit (those failing their checks are left out and the others still written).
  ''' </summary>
  Public Overridable Function ScriviRigheKit(ByVal dtrEC As DataRow) As Boolean
    Dim dttKit As New DataTable
    Try
      If Not oCldDocu.GetArticoFigliKit(strDittaCorrente, NTSCStr(dtrEC!ec_codart), dttKit) Then Return False
      If dttKit.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128552539613529952, "Per l'articolo kit '|" & NTSCStr(dtrEC!ec_codart) & "|' non sono stati trovati articoli componenti.")))
        Return True
      End If
      For Each dtrKit As DataRow In dttKit.Rows
        ScriviRigaKit(dtrKit, dtrEC)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Component dtrKit of kit row dtrPadre as a new row (the article's hooks fill it): B under an assembled kit (A), T under a
  ''' standard one (S), linked by ec_ktriga, its quantity per kit times the kit's; a main unit other than the component's
  ''' drops it. Under a standard kit it carries no price nor discounts (not printed when bNonStampareFigliKitSintetici); its
  ''' note is the component's description with bDescrAggKitSuNote. The row is then saved as the grid saves one (RecordSalva).
  ''' </summary>
  Public Overridable Function ScriviRigaKit(ByVal dtrKit As DataRow, ByVal dtrPadre As DataRow) As Boolean
    Try
      If Not AggiungiRigaCorpo(True, NTSCStr(dtrKit!ak_codfigli)) Then Return False
      Dim dtrEC As DataRow = dttEC.Rows(dttEC.Rows.Count - 1)
      dtrEC!ec_flkit = If(NTSCStr(dtrPadre!ec_flkit) = "A", "B", "T")
      dtrEC!ec_ktriga = NTSCInt(dtrPadre!ec_riga)
      If NTSCStr(dtrKit!ak_codfigli) = "D" Then dtrEC!ec_descr = NTSCStr(dtrKit!ak_desfigli)
      If NTSCStr(dtrEC!ec_ump).ToUpper <> NTSCStr(dtrKit!ak_ump).ToUpper Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128553323999837500, "Unità di misura principale '|" & NTSCStr(dtrKit!ak_ump) & "|' indicata nel componente kit '|" & NTSCStr(dtrKit!ak_codfigli) & "|' differisce da quella indicata sulla sua anagrafica.")))
        dtrEC.Delete()
        Return False
      End If
      dtrEC!ec_unmis = NTSCStr(dtrKit!ak_unmis)
      dtrEC!ec_quant = NTSCDec(dtrKit!ak_quant) * NTSCDec(dtrPadre!ec_quant)
      If NTSCStr(dtrPadre!ec_flkit) = "S" Then
        For Each strCol As String In New String() {"ec_prezvalc", "ec_preziva", "ec_prezzo", "ec_prelist", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6", "ec_codtpro"}
          If dttEC.Columns.Contains(strCol) Then dtrEC(strCol) = 0
        Next
        If dttEC.Columns.Contains("ec_flprznet") Then dtrEC!ec_flprznet = "N"
        If bNonStampareFigliKitSintetici AndAlso dttEC.Columns.Contains("ec_stasino") Then dtrEC!ec_stasino = "N"
      End If
      If bDescrAggKitSuNote Then dtrEC!ec_note = NTSCStr(dtrKit!ak_desfigli)
      ' A component failing the row's checks is removed rather than left half-filled.
      If RecordSalva(dttEC.Rows.Count - 1) Then Return True
      dtrEC.Delete()
      Return False
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Row nRow was changed and checked (RecordSalva; the totals follow): when its job changed (bCambioCommessa, which
  ''' CLEVEBOLL's override clears after), the unloads of a production load (dttECIMP, ec_prriga the row) take it too.
  ''' </summary>
  Public Overridable Function CorpoAfterUpdate(ByVal nRow As Integer) As Boolean
    Try
      Dim dtrEC As DataRow = dttEC.Rows(nRow)
      If bCambioCommessa AndAlso dttECIMP IsNot Nothing AndAlso dttECIMP.Columns.Contains("ec_prriga") Then
        For Each dtrImp As DataRow In dttECIMP.Select("ec_prriga = " & NTSCInt(dtrEC!ec_riga).ToString)
          dtrImp!ec_commeca = dtrEC!ec_commeca
        Next
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Row dtrDeleted was deleted (a copy of it; RecordSalva, the totals follow): its sizes (CORPOTC) and its links to the
  ''' subcontracting loads (MOVCLA, mc_ouriga) go with it.
  ''' </summary>
  Public Overridable Function CorpoAfterDelete(ByRef dtrDeleted As DataRow) As Boolean
    Try
      Dim nRiga As Integer = NTSCInt(dtrDeleted!ec_riga)
      If dsShared IsNot Nothing AndAlso dsShared.Tables.Contains("CORPOTC") Then
        For Each dtr As DataRow In dsShared.Tables("CORPOTC").Select("ec_riga = " & nRiga.ToString)
          dtr.Delete()
        Next
      End If
      If dttMOVCLA IsNot Nothing AndAlso dttMOVCLA.Columns.Contains("mc_ouriga") Then
        For Each dtr As DataRow In dttMOVCLA.Select("mc_ouriga = " & nRiga.ToString)
          dtr.Delete()
        Next
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
