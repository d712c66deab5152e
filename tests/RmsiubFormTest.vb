Imports Xunit

''' <summary>
''' 109: the location situation FRMRMSIUB (BNRMSIUB) on CLERMSIUB (607). Its module is not in the
''' licence, so CLE__APP.CanExecute stops RunChild; the tests open it behind that check
''' (ApriDietroLicenza) with the call parameters the delivery notes give it (dPar1 the warehouse).
''' </summary>
Public Class RmsiubFormTest
  Private Const Maga As Integer = 917

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino ubicazioni')", CLE__APP.DBTIPO.DBAZI, Ditta, Maga)
    ' Zone A1: rack 01 holds 30 of 100, rack 02 has no capacity; zone B2: rack 01 is full.
    For Each u As Object() In New Object()() {New Object() {"A10100100101", 100D}, New Object() {"A10200100101", 0D}, New Object() {"B20100100101", 50D}}
      oCld.ExecutePar("INSERT INTO anaubic (codditt, au_magaz, au_ubicaz, au_tipo, au_capacita) VALUES (@p0, @p1, @p2, 'N', @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, Maga, u(0), u(1))
    Next
    oCld.ExecutePar("INSERT INTO movubic (codditt, mu_codart, mu_magaz, mu_ubicaz, mu_quant) VALUES (@p0, 'ZZUB109', @p1, 'A10100100101', 40), (@p0, 'ZZUB109', @p1, 'A10100100101', -10)," &
                    " (@p0, 'ZZUB109', @p1, 'B20100100101', 50)", CLE__APP.DBTIPO.DBAZI, Ditta, Maga)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM movubic WHERE codditt = @p0 AND mu_magaz = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Maga)
    oCld.ExecutePar("DELETE FROM anaubic WHERE codditt = @p0 AND au_magaz = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Maga)
    oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Maga)
  End Sub

  Private Function Apri(ByRef host As Form) As Object
    Dim oPar As New CLE__CLDP
    oPar.dPar1 = Maga
    Return ApriDietroLicenza(New FRMRMSIUB, host, oPar)
  End Function

  Private Function Cella(ByVal dtt As DataTable, ByVal strRiga As String, ByVal strCol As String) As String
    Return NTSCStr(dtt.Select("xx_nome = '" & strRiga & "'")(0)(strCol))
  End Function

  ''' <summary>
  ''' Opened on the warehouse: its zones by rack, each how full (stock over capacity); cmdSucc on
  ''' zone A1 goes one level down, to its racks by position.
  ''' </summary>
  <Fact>
  Public Sub Apri_SituazioneDelMagazzino_EScendeDiLivello()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim dtt As DataTable = frm.dttSiub
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal("30", Cella(dtt, "A1", "01"))
        Assert.Equal("N.C.", Cella(dtt, "A1", "02"))
        Assert.Equal("100", Cella(dtt, "B2", "01"))
        Assert.Equal("", Cella(dtt, "B2", "02"))
        frm.grvSiub.FocusedRowHandle = 0
        frm.cmdSucc.PerformClick()
        Application.DoEvents()
        Assert.Equal("A1----------", NTSCStr(frm.strUbicaz))
        dtt = frm.dttSiub
        Assert.Equal("30", Cella(dtt, "01", "001"))
        Assert.Equal("N.C.", Cella(dtt, "02", "001"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The columns the window builds for the level shown are headed by their codes (the racks 01 and 02 of the
  ''' warehouse's zones), as it gives them; the name NTSSetParamSTR passes them ("Colonna") does not replace them.
  ''' </summary>
  <Fact>
  Public Sub Apri_ColonneIntestateConILoroCodici()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim grid As DataGridView = frm.grSiub
        Dim astrIntestazioni As String() = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible AndAlso c.DataPropertyName <> "xx_nome").Select(Function(c) c.HeaderText.Trim).OrderBy(Function(s) s).ToArray
        Assert.Equal(New String() {"01", "02"}, astrIntestazioni)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A location the warehouse does not have: the entity refuses it and the grid stays as it was.</summary>
  <Fact>
  Public Sub Ubicazione_Inesistente_Rifiutata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleSiub, CLERMSIUB).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.edUbicaz.Text = "Z9"
        frm.edUbicaz_KeyDown(frm, New KeyEventArgs(Keys.Enter))
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessuna ubicazione 'Z9----------'"))
        Assert.Equal("------------", NTSCStr(frm.strUbicaz))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
