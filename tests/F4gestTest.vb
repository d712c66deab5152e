Imports Xunit

''' <summary>165: the F24 forms entity (CLEF4GEST on CLE__BASN and CLDF4GEST, part 315).</summary>
Public Class F4gestTest
  Private lstMsg As New List(Of String)
  Private Const ANNO As Integer = 2091

  Private Function Entity() As CLEF4GEST
    Dim oCle As New CLEF4GEST
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.strDittaCorrente = Ditta
    Return oCle
  End Function

  Private Const NUMA As String = " WHERE codditt = 'DEMO' AND tb_numtipo = 'F4' AND tb_numserie = ' ' AND tb_numcodl = 0"
  Private strNuma As String
  Private nNuma As Integer

  ''' <summary>Removes the forms of ANNO; the forms' counter (F4) goes back as it was at the first call.</summary>
  Private Sub Pulisci(ByVal oCle As CLEF4GEST)
    oCle.oCldGest.ExecutePar("DELETE FROM movf24 WHERE mf_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO)
    oCle.oCldGest.ExecutePar("DELETE FROM testf24 WHERE tf_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO)
    If strNuma Is Nothing Then
      Dim dtt As DataTable = oCle.oCldGest.OpenRecordset("SELECT tb_numprog FROM tabnuma" & NUMA)
      strNuma = If(dtt.Rows.Count = 0, "DELETE FROM tabnuma", "UPDATE tabnuma SET tb_numprog = @p0") & NUMA
      If dtt.Rows.Count > 0 Then nNuma = CLN__STD.NTSCInt(dtt.Rows(0)(0))
    Else
      oCle.oCldGest.ExecutePar(strNuma, CLE__APP.DBTIPO.DBAZI, nNuma)
    End If
  End Sub

  ''' <summary>Saves form ANNO/nMese/lNum with two treasury lines (a debit and a credit) and one INPS line.</summary>
  Private Function Salva(ByVal oCle As CLEF4GEST, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strDefinitiva As String) As Boolean
    Dim s0() As String = {}, n0() As Integer = {}, d0() As Decimal = {}
    Return oCle.FileAggiorna(ANNO, nMese, lNum, "16" & nMese.ToString("00") & ANNO, "", 70D, 0, 0, "", "", 0, 0, "", "", "N", "N", strDefinitiva, 0, "", "", "", "",
                             New String() {"1001", "6099"}, New String() {"", ""}, New Integer() {ANNO, ANNO - 1}, New Decimal() {100D, 0D}, New Decimal() {0D, 45D}, New Integer() {0, 0},
                             New String() {"", ""}, New String() {"1200"}, New String() {"DM10"}, New String() {"12345"}, New Integer() {ANNO}, New String() {""}, New Decimal() {15D}, New Decimal() {0D},
                             n0, s0, s0, s0, s0, n0, d0, d0, n0, s0, s0, s0, s0, s0, s0, n0, s0, s0, n0, d0, d0, n0, s0, 0D,
                             s0, s0, s0, s0, s0, s0, d0, d0, n0, s0, "", s0, s0, s0, n0, n0, d0, d0, n0, s0, New String() {"", ""}, 0, "")
  End Function

  <Fact>
  Public Sub FileAggiorna_SalvaTestataERighePerSezione()
    Dim oCle As CLEF4GEST = Entity()
    Pulisci(oCle)
    Try
      Assert.True(Salva(oCle, 3, 1, "N"))
      Dim dttTest As DataTable = Nothing, dttMov As DataTable = Nothing
      oCle.FileApri(ANNO, 3, 1, dttTest, dttMov)
      Assert.Equal(1, dttTest.Rows.Count)
      Assert.Equal("1603" & ANNO, dttTest.Rows(0)!tf_datscad.ToString)
      Assert.Equal(3, dttMov.Rows.Count)
      ' Debit minus credit: the 6099 compensation is a negative amount.
      Assert.Equal(-45D, CLN__STD.NTSCDec(dttMov.Select("mf_codtrib = '6099'")(0)!mf_importo))
      Assert.Equal("12345", dttMov.Select("mf_sezione = 'I'")(0)!mf_matr.ToString)
      Assert.Equal(70D, oCle.oCldGest.SaldoMovf24(Ditta, ANNO, 3, 1))
      Assert.Equal(2, oCle.TrovaProgr(ANNO, 3))
      ' Saved again, the lines are replaced, not added.
      Assert.True(Salva(oCle, 3, 1, "N"))
      oCle.FileApri(ANNO, 3, 1, dttTest, dttMov)
      Assert.Equal(3, dttMov.Rows.Count)
    Finally
      Pulisci(oCle)
    End Try
  End Sub

  <Fact>
  Public Sub Controlli_NumeroUsatoEDeleghePrecedentiNonDefinitive()
    Dim oCle As CLEF4GEST = Entity()
    Pulisci(oCle)
    Try
      Assert.True(Salva(oCle, 2, 1, "N"))
      oCle.bNew = True
      Assert.True(oCle.ProgressivoGiaEsistente(ANNO, 2, 1))
      Assert.Contains(lstMsg, Function(s) s.Contains("progressivo è già stato utilizzato"))
      ' A form of March can't be final while February's isn't.
      Assert.True(oCle.DeleghePrecedentiDefinitive(ANNO, 3))
      Assert.Contains(lstMsg, Function(s) s.Contains("non stampate in definitivo"))
      Assert.True(Salva(oCle, 2, 1, "S"))
      Assert.False(oCle.DeleghePrecedentiDefinitive(ANNO, 3))
      ' An unknown ABI code is refused.
      Dim strBanc As String = ""
      Assert.False(oCle.edAbi_Validated(99991, strBanc))
      Assert.Contains(lstMsg, Function(s) s.Contains("99991"))
    Finally
      Pulisci(oCle)
    End Try
  End Sub
End Class
