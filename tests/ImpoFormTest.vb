Imports Xunit

''' <summary>
''' 078: the import of data between company databases FRM__IMPO (BN__IMPO) on CLE__DUPA (382) and
''' CLD__DUPA (004). No program of the build opens it: it is the dialog of the companies program,
''' which hands it its entity (InitEntity, with the companies of AZIENDE read) and the destination
''' company (strPar1); the tests open it that way. A company is a database of its own: a second one
''' ("ZZIMPO078", made by the tests in AZIENDE) lies on a SQL Server that cannot be reached here.
''' </summary>
Public Class ImpoFormTest
  Private Const AZIENDA As String = "ZZIMPO078"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.ExecutePar("DELETE FROM aziende WHERE azcodaz = @p0", CLE__APP.DBTIPO.DBAZI, AZIENDA)
    oCld.ExecutePar("INSERT INTO aziende (azcodaz, azdescr, azopgrup, azext, azdatatype, azconnect, azsubdatatype, az_adoprovider, az_adoconnect)" &
                 " VALUES (@p0, 'Azienda di prova 078', 0, @p1, 'Access'," &
                 " 'ODBC;Driver={SQL Server};Server=127.0.0.1;Database=zzimpo078;UID=sytavan;PWD=sytavan;', 'SQLServer7', 'SQLOLEDB'," &
                 " 'Data Source=127.0.0.1;Initial Catalog=zzimpo078;User ID=sytavan;Password=sytavan;Connect Timeout=3')", CLE__APP.DBTIPO.DBAZI, AZIENDA, AZIENDA)
    Return oCld
  End Function

  ''' <summary>The window as the companies program opens it: Init with the destination company, then its entity with the companies read.</summary>
  Private Function Apri(ByRef host As Form) As FRM__IMPO
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCle As New CLE__DUPA
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "AZIENDE", False, "", ""))
    Dim ds As DataSet = Nothing
    Assert.True(oCle.Apri(Ditta, ds))
    Dim frm As New FRM__IMPO
    Dim oPar As New CLE__CLDP
    oPar.strPar1 = AZIENDA
    Assert.True(frm.Init(oMenu, oPar, Ditta))
    frm.InitEntity(oCle)
    host = New Form
    Dim pn As New Panel
    pn.Dock = DockStyle.Fill
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Function ContaCiva(ByVal oCld As CLD__BASE) As Integer
    Return oCld.OpenRecordset("SELECT tb_codciva FROM tabciva").Rows.Count
  End Function

  ''' <summary>
  ''' The companies are listed with their server; the import of the VAT codes into the test
  ''' company stops at the connection check, since its database cannot be reached, and nothing is
  ''' written.
  ''' </summary>
  <Fact>
  Public Sub Importa_DestinazioneNonRaggiungibile_NessunDato()
    Dim oCld As CLD__BASE = Dati()
    Dim nCiva As Integer = ContaCiva(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__IMPO = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleDupa.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Assert.Equal(AZIENDA, NTSCStr(frm.cbDatabaseDestinazione.SelectedValue))
        Assert.Contains("127.0.0.1", frm.lbDatabaseDestinazioneDescr.Text)
        Assert.Contains("Azienda di prova 078", frm.lbDatabaseDestinazioneDescr.Text)
        frm.cbDatabaseOrigine.SelectedValue = "sytavan"
        frm.opImportaAlcuniDati.Checked = True
        frm.liTabelle.SelectedValue = "tabciva"
        Assert.Equal(1, frm.liTabelle.SelectedIndices.Count)
        frm.tlbImporta.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Impossibile collegarsi") AndAlso s.Contains(AZIENDA))
        Assert.Equal(nCiva, ContaCiva(oCld))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM aziende WHERE azcodaz = @p0", CLE__APP.DBTIPO.DBAZI, AZIENDA)
      End Try
    End Using
  End Sub

  ''' <summary>A company cannot be imported onto itself: refused before any database is reached.</summary>
  <Fact>
  Public Sub Importa_OrigineUgualeDestinazione_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__IMPO = Apri(host)
      Try
        frm.cbDatabaseOrigine.SelectedValue = AZIENDA
        frm.opImportaTuttiDati.Checked = True
        frm.tlbImporta.PerformClick()
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.Equal("", frm.oCleDupa.strCodOrig)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM aziende WHERE azcodaz = @p0", CLE__APP.DBTIPO.DBAZI, AZIENDA)
      End Try
    End Using
  End Sub

  ''' <summary>Importing some of the data with no entry picked is refused.</summary>
  <Fact>
  Public Sub Importa_AlcuniDatiSenzaVoci_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__IMPO = Apri(host)
      Try
        frm.cbDatabaseOrigine.SelectedValue = "sytavan"
        frm.opImportaAlcuniDati.Checked = True
        frm.cmdDesAll.PerformClick()
        frm.tlbImporta.PerformClick()
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.Equal("", frm.oCleDupa.strCodOrig)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM aziende WHERE azcodaz = @p0", CLE__APP.DBTIPO.DBAZI, AZIENDA)
      End Try
    End Using
  End Sub
End Class
