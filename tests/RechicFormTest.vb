Imports System.IO
Imports Xunit

''' <summary>
''' 149: the cash closings window FRMRECHIC (BNRECHIC) on CLERECHIC (054) and CLDRECHIC (374). Its
''' module is not in the licence, so the test opens it behind CanExecute, created and Init'ed as
''' RunChild does next. The computer stands in for a cash point of the test's own (tabrepc.tb_nomepc).
''' </summary>
Public Class RechicFormTest
  Private Const PC As String = "ZZ149CASSA"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_desrepc, tb_nomepc, tb_codrere, tb_codreec) VALUES ('DEMO', @p0, 'Cassa 149', @p1, 9149, 0)", CLE__APP.DBTIPO.DBAZI, PC, Environment.MachineName.ToUpper)
    oCld.Execute("INSERT INTO tabrere (codditt, tb_codrere, tb_codstab) VALUES ('DEMO', 9149, 9149)")
    oCld.Execute("INSERT INTO tabstab (codditt, tb_codstab, tb_desstab, tb_seriedef) VALUES ('DEMO', 9149, 'Negozio 149', 'B')")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tipincecr) VALUES (9149, 'Carta 149', 'V')")
    ' A receipt of 122 paid 150 in cash with 28 change, an invoice of 61 paid by credit card.
    Documento(oCld, 914901, "C", 122D, 150D, 28D, 0)
    Documento(oCld, 914902, "F", 61D, 61D, 0D, 9149)
    Return oCld
  End Function

  Private Sub Documento(ByVal oCld As CLD__BASE, ByVal lNum As Integer, ByVal strTipo As String, ByVal dTot As Decimal, ByVal dPagato As Decimal, ByVal dResto As Decimal, ByVal nCodpaga As Integer)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_totdoc, tm_pagato, tm_resto, tm_codpaga, tm_codiva_1, tm_imponib_1, tm_imposta_1) VALUES ('DEMO', " &
                 "@p0, 2026, 'Y', @p1, @p2, @p3, @p4, @p5, @p6, 9149, @p7, @p8)", CLE__APP.DBTIPO.DBAZI, strTipo, lNum, Today, dTot, dPagato, dResto, nCodpaga, dTot / 1.22D, dTot - dTot / 1.22D)
    oCld.ExecutePar("INSERT INTO testmagc (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_codrepc, tm_progchiu, tm_flscontr) VALUES ('DEMO', @p0, 2026, 'Y', @p1, @p2, 0, 'S')", CLE__APP.DBTIPO.DBAZI, strTipo, lNum, PC)
  End Sub

  ''' <summary>A cash movement of the open period: cause, amount, means of payment.</summary>
  Private Sub Movimento(ByVal oCld As CLD__BASE, ByVal lProgr As Integer, ByVal strCausale As String, ByVal dImporto As Decimal, ByVal strTipo As String)
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_codrepc, mc_datmov, mc_oramovi, mc_causale, mc_importo, mc_tipincecr, mc_idchiusura) VALUES ('DEMO', " &
                 "@p0, @p1, @p2, @p3, @p4, @p5, @p6, 0)", CLE__APP.DBTIPO.DBAZI, lProgr, PC, Today, (800 + lProgr Mod 100), strCausale, dImporto, strTipo)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    For Each strTab As String In New String() {"rechiuscd WHERE cd_progr", "rechiuscdoc WHERE cd_progr", "rechiusciva WHERE ci_progr"}
      oCld.ExecutePar("DELETE FROM " & strTab & " IN (SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0) AND codditt = 'DEMO'", CLE__APP.DBTIPO.DBAZI, PC)
    Next
    oCld.ExecutePar("DELETE FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = 'DEMO' AND mc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_serie = 'Y' AND tm_numdoc IN (914901, 914902)")
    oCld.Execute("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_serie = 'Y' AND tm_numdoc IN (914901, 914902)")
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.Execute("DELETE FROM tabrere WHERE codditt = 'DEMO' AND tb_codrere = 9149")
    oCld.Execute("DELETE FROM tabstab WHERE codditt = 'DEMO' AND tb_codstab = 9149")
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9149")
  End Sub

  Private Sub Chiudi(ByVal frm As Object, ByVal host As Form)
    If Not CType(frm, Form).IsDisposed Then frm.Close()
    host.Close()
    host.Dispose()
  End Sub

  ''' <summary>
  ''' The open period in the grid by cause and means of payment; "Vuota cassa" withdraws the cash,
  ''' Stampa saves the closing (confirmed) and prints it: the withdrawal row takes the cash and the
  ''' card takings, the documents and movements get the closing's number, the receipts' takings
  ''' go to the print of the data for posting them.
  ''' </summary>
  <Fact>
  Public Sub CmdStampa_ChiusuraDelPeriodoAperto_EInRechiusc()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    For Each strFile As String In New String() {"BSRECHIC.RPT", "BSRECHI1.RPT"}
      File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", strFile), Path.Combine(strRpt, strFile), True)
    Next
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Movimento(oCld, 914901, "V", 100D, "C")
    Movimento(oCld, 914902, "P", 20D, "C")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECHIC, host)
      Try
        Dim dttChic As DataTable = frm.dttChic
        Assert.Equal(10, dttChic.Rows.Count)
        Assert.Equal(100D, NTSCDec(dttChic.Select("cd_causale = 'V'")(0)!cd_contanti))
        Assert.Equal(122D, NTSCDec(dttChic.Select("cd_causale = 'D'")(0)!cd_contanti))
        Assert.Equal(61D, NTSCDec(dttChic.Select("cd_causale = 'D'")(0)!cd_cartecredito))
        Assert.Equal(202D, NTSCDec(dttChic.Select("cd_causale = 'T'")(0)!cd_contanti))
        Assert.Equal(263D, NTSCDec(dttChic.Select("cd_causale = 'T'")(0)!cd_totale))

        ' The VAT summary of the period's documents, in the dialog FRMRECIVA.
        Using dlg As New SuDialogo("FRMRECIVA", Sub(f) Assert.Equal(183D, NTSCDec(CType(f.dttIva, DataTable).Select("ci_codiva = 9149")(0)!ci_totdoc)))
          frm.cmdCastelletti.PerformClick()
        End Using

        frm.cmdPreleva.PerformClick()
        Assert.Equal(202D, NTSCDec(dttChic.Select("cd_causale = 'F'")(0)!cd_contanti))
        Assert.Equal(0D, NTSCDec(dttChic.Select("cd_causale = 'T'")(0)!cd_contanti))
        frm.cmdStampa.PerformClick()

        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT cc_progr, cc_serie FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
        Assert.Equal(1, dtt.Rows.Count)
        Dim lProgr As Integer = NTSCInt(dtt.Rows(0)!cc_progr)
        Assert.Equal(2, NTSCInt(dtt.Rows(0)!cc_serie))
        dtt = oCld.OpenRecordsetPar("SELECT cd_contanti, cd_cartecredito, cd_totale FROM rechiuscd WHERE codditt = 'DEMO' AND cd_progr = @p0 AND cd_causale = 'F'", CLE__APP.DBTIPO.DBAZI, lProgr)
        Assert.Equal(202D, NTSCDec(dtt.Rows(0)!cd_contanti))
        Assert.Equal(61D, NTSCDec(dtt.Rows(0)!cd_cartecredito))
        Assert.Equal(263D, NTSCDec(dtt.Rows(0)!cd_totale))
        Assert.Equal(2, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmagc WHERE codditt = 'DEMO' AND tm_serie = 'Y' AND tm_progchiu = @p0", CLE__APP.DBTIPO.DBAZI, lProgr).Rows.Count)
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT mc_progr FROM movcassa WHERE codditt = 'DEMO' AND mc_causale = 'V' AND mc_idchiusura = @p0 AND mc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, lProgr, PC).Rows.Count)
        Dim strChiusura As String = File.ReadAllText(Directory.GetFiles(strPrint, "BSRECHIC*").Single)
        Assert.Contains("Rows of rechiusc: 10", strChiusura)
        Dim strCorr As String = File.ReadAllText(Directory.GetFiles(strPrint, "BSRECHI1*").Single)
        Assert.Contains("TOTALECONTANTI = 122", strCorr)
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Cheques withdrawn that never came in leave a negative total: the closing is refused.</summary>
  <Fact>
  Public Sub CmdSalva_TotaleAssegniNegativo_NonChiude()
    Dim oCld As CLD__BASE = Dati()
    Movimento(oCld, 914901, "V", 100D, "C")
    Movimento(oCld, 914902, "P", 30D, "A")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECHIC, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleChic, CLERECHIC).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Assert.Equal(-30D, NTSCDec(CType(frm.dttChic, DataTable).Select("cd_causale = 'T'")(0)!cd_assegni))
        frm.cmdSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("non possono essere minori di 0"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows.Count)
        Assert.Equal(0, oCld.OpenRecordset("SELECT tm_numdoc FROM testmagc WHERE codditt = 'DEMO' AND tm_serie = 'Y' AND tm_progchiu <> 0").Rows.Count)
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The first save of the closing fails in the database (here a constraint on rechiusc, then dropped); saved again,
  ''' the withdrawal at closing holds the cash and the card takings as a first save does.
  ''' </summary>
  <Fact>
  Public Sub CmdSalva_DopoUnSalvataggioFallito_PrelievoCompleto()
    Dim oCld As CLD__BASE = Dati()
    Movimento(oCld, 914901, "V", 100D, "C")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECHIC, host)
      Try
        frm.cmdPreleva.PerformClick()
        oCld.Execute("ALTER TABLE rechiusc ADD CONSTRAINT zz149_prova CHECK (cc_codrepc <> '" & PC & "') NOT VALID")
        frm.cmdSalva.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows.Count)
        oCld.Execute("ALTER TABLE rechiusc DROP CONSTRAINT zz149_prova")
        frm.cmdSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT cd_contanti, cd_cartecredito, cd_totale FROM rechiuscd WHERE codditt = 'DEMO' AND cd_causale = 'F' AND cd_progr IN (SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0)", CLE__APP.DBTIPO.DBAZI, PC)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(222D, NTSCDec(dtt.Rows(0)!cd_contanti))
        Assert.Equal(61D, NTSCDec(dtt.Rows(0)!cd_cartecredito))
        Assert.Equal(283D, NTSCDec(dtt.Rows(0)!cd_totale))
      Finally
        oCld.Execute("ALTER TABLE rechiusc DROP CONSTRAINT IF EXISTS zz149_prova")
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A past closing of the cash point (header and its withdrawal and total rows).</summary>
  Private Sub Chiusura(ByVal oCld As CLD__BASE, ByVal lProgr As Integer, ByVal dContanti As Decimal)
    oCld.ExecutePar("INSERT INTO rechiusc (codditt, cc_progr, cc_codrepc, cc_dachiu, cc_orachiu, cc_codvaluta1) VALUES ('DEMO', @p0, @p1, @p2, @p3, 0)", CLE__APP.DBTIPO.DBAZI, lProgr, PC, Today, (lProgr Mod 100) * 100)
    oCld.ExecutePar("INSERT INTO rechiuscd (codditt, cd_progr, cd_riga, cd_causale, cd_contanti, cd_totale) VALUES ('DEMO', @p0, 1, 'F', 100, 100), ('DEMO', @p1, 2, 'T', @p2, @p3)", CLE__APP.DBTIPO.DBAZI, lProgr, lProgr, dContanti, dContanti)
  End Sub

  ''' <summary>
  ''' Without the opening of the cash register the window only shows past closings, the latest first;
  ''' Apri picks another in its dialog FRMREAPRC.
  ''' </summary>
  <Fact>
  Public Sub Apertura_SenzaAperturaDiCassa_SoloConsultazione()
    Dim oCld As CLD__BASE = Dati()
    Chiusura(oCld, 914901, 40D)
    Chiusura(oCld, 914902, 50D)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECHIC, host)
      Try
        Assert.True(CBool(frm.oCleChic.bNoAperturaCassa))
        Assert.False(CBool(frm.cmdRipristina.Enabled))
        Assert.Equal(50D, NTSCDec(CType(frm.dttChic, DataTable).Select("cd_causale = 'T'")(0)!cd_contanti))
        Using dlg As New SuDialogo("FRMREAPRC", Sub(f)
                                                  Assert.Equal(2, CType(f.dttZoom, DataTable).Rows.Count)
                                                  f.cmdGiu.PerformClick()
                                                  f.cmdOk.PerformClick()
                                                End Sub)
          frm.cmdApri.PerformClick()
        End Using
        Assert.Equal(914901, NTSCInt(frm.oCleChic.lChiusura))
        Assert.Equal(40D, NTSCDec(CType(frm.dttChic, DataTable).Select("cd_causale = 'T'")(0)!cd_contanti))
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Runs azione on the dialog strClasse when it opens (modal, from the window under test), then closes it.</summary>
  Private Class SuDialogo
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private ReadOnly strClasse As String
    Private ReadOnly azione As Action(Of Object)
    Public bAperto As Boolean = False
    Public exAzione As Exception

    Public Sub New(ByVal strNome As String, ByVal a As Action(Of Object))
      strClasse = strNome
      azione = a
      tmr.Interval = 150
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Form = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = strClasse AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      bAperto = True
      Try
        azione(frm)
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      Assert.True(bAperto, strClasse & " non aperta")
      If exAzione IsNot Nothing Then Throw New Exception(strClasse & ": " & exAzione.Message, exAzione)
    End Sub
  End Class
End Class
