Imports Xunit

''' <summary>063: the settings registry window FRM__GREG (BN__GREG) on CLE__GREG (043) and CLD__GREG (339), opened through RunChild.</summary>
Public Class GregFormTest
  Private Const LIV1 As String = "ZZTGREG"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    ' The folder BUSINESS\ZZTGREG\Opz, with no dependencies.
    oCld.ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_diput, rd_dipaz, rd_diptdoc) VALUES (' ', @p0, 'Opz', '.', ' ', ' ', 'N', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, LIV1)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, LIV1)
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, LIV1)
  End Sub

  ''' <summary>Opens the folder ZZTGREG\Opz (or strLiv1\strLiv2) in the tree (as a click on it) and types a new property in the grid, saving it from the toolbar (with no value, stops at the new row).</summary>
  Private Sub NuovaProprieta(ByVal frm As Object, ByVal strNome As String, ByVal strValore As String, Optional ByVal strLiv1 As String = LIV1, Optional ByVal strLiv2 As String = "Opz")
    ApriOpz(frm, strLiv1, strLiv2)
    ' The grid taking the focus turns on the row tools (Stato(1)).
    frm.grProp.Focus()
    Application.DoEvents()
    Assert.True(CBool(frm.tlbRecordNuovo.Enabled))
    frm.tlbRecordNuovo.PerformClick()
    If strValore Is Nothing Then Return  ' the caller types the row
    Dim drv As DataRowView = DirectCast(frm.dcGreg.Current, DataRowView)
    If strNome <> "" Then drv("rp_nomprop") = strNome
    drv("rp_valprop") = strValore
    frm.tlbRecordSalva.PerformClick()
  End Sub

  ''' <summary>Opens the folder ZZTGREG\Opz (or strLiv1\strLiv2) in the tree (as a click on it); gives the folder ZZTGREG (strLiv1).</summary>
  Private Function ApriOpz(ByVal frm As Object, Optional ByVal strLiv1 As String = LIV1, Optional ByVal strLiv2 As String = "Opz") As TreeNode
    Dim nodRoot As TreeNode = frm.nodReg
    frm.ApriRamo(nodRoot)
    Dim nod1 As TreeNode = nodRoot.Nodes("business|" & strLiv1.ToLower)
    frm.trGreg.SelectedNode = nod1
    frm.treGreg_NodeClick(nod1)
    Dim nod2 As TreeNode = nod1.Nodes("business|" & strLiv1.ToLower & "|" & strLiv2.ToLower)
    frm.trGreg.SelectedNode = nod2
    frm.treGreg_NodeClick(nod2)
    Assert.Equal("BUSINESS\" & strLiv1 & "\" & strLiv2, CStr(frm.lbPath.Text))
    Return nod1
  End Function

  Private Function Messaggi(ByVal frm As Object) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler DirectCast(frm.oCleGreg, CLE__GREG).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return lstMsg
  End Function

  <Fact>
  Public Sub TlbRecordSalva_NuovaProprieta_EInRegpropELaLeggeGetSettingBus()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        NuovaProprieta(frm, "ProvaGreg", "42")
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_valprop FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = 'Opz' AND rp_nomprop = 'ProvaGreg'", CLE__APP.DBTIPO.DBAZI, LIV1)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(".", NTSCStr(dtt.Rows(0)!rp_liv3))
        Assert.Equal(" ", NTSCStr(dtt.Rows(0)!rp_idut))
        Assert.Equal("42", NTSCStr(dtt.Rows(0)!rp_valprop))
        Assert.Equal("42", oCld.GetSettingBus(LIV1, "Opz", ".", "ProvaGreg"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecordSalva_ProprietaGiaEsistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, 'Opz', '.', ' ', ' ', ' ', 'ProvaGreg', 'vecchio')", CLE__APP.DBTIPO.DBAZI, LIV1)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        NuovaProprieta(frm, "ProvaGreg", "nuovo")
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT rp_valprop FROM regprop WHERE rp_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, LIV1)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("vecchio", NTSCStr(dtt.Rows(0)!rp_valprop))
      Finally
        frm.dsGreg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecordSalva_ProprietaSenzaNome_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        NuovaProprieta(frm, "", "senza nome")
        Assert.Contains(lstMsg, Function(s) s.Contains("non può essere vuoto"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT rp_valprop FROM regprop WHERE rp_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, LIV1).Rows.Count)
      Finally
        frm.dsGreg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A property typed in the grid's cells after Nuovo is saved into regprop, and the save leaves no second, empty row in the grid.</summary>
  <Fact>
  Public Sub TlbRecordSalva_ProprietaDigitata_EInRegprop()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        NuovaProprieta(frm, Nothing, Nothing)
        Dim grid As DataGridView = frm.grProp
        Dim nRiga As Integer = frm.grvProp.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "rp_nomprop", "ProvaGreg"))
        Assert.True(ScriviCella(grid, nRiga, "rp_valprop", "42"))
        frm.tlbRecordSalva.PerformClick()
        Application.DoEvents()
        Assert.DoesNotContain(lstMsg, Function(s) s.Contains("non può essere vuoto"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT rp_valprop FROM regprop WHERE rp_liv1 = @p0 AND rp_nomprop = 'ProvaGreg'", CLE__APP.DBTIPO.DBAZI, LIV1)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("42", NTSCStr(dtt.Rows(0)!rp_valprop))
        Assert.Equal(1, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Finally
        frm.dsGreg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' After the property grid has had the focus, the tree taking it back turns the folders' Nuovo on again; and a click on
  ''' another folder asks nothing when no property was changed.
  ''' </summary>
  <Fact>
  Public Sub Albero_DopoLaGriglia_NuovoCartellaAttivoENessunaDomanda()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, 'Opz', '.', ' ', ' ', ' ', 'ProvaGreg', 'x')", CLE__APP.DBTIPO.DBAZI, LIV1)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        Dim nod1 As TreeNode = ApriOpz(frm)
        frm.grProp.Focus()
        Application.DoEvents()
        Assert.False(CBool(frm.tlbNuovo.Enabled))
        frm.trGreg.Focus()
        Application.DoEvents()
        Assert.True(CBool(frm.tlbNuovo.Enabled))
        frm.trGreg_NodeMouseClick(frm.trGreg, New TreeNodeMouseClickEventArgs(nod1, MouseButtons.Left, 1, 0, 0))
        Application.DoEvents()
        Assert.DoesNotContain(op.lstTesti, Function(t) t.StartsWith("Salvare"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DEMO's LastTipoDoc set here in a folder BNVEBOLL\Recent depending on company: DEMO's Documenti di vendita shows it, and
  ''' the type chosen and the window closed change DEMO's row and no other. With no folders, the window's save makes BNVEBOLL\Recent
  ''' with its caller's dependencies (True, True, False: on operator and company), and the folder shows here with that row; the
  ''' upper folders it makes, BNVEBOLL and BSVEBOLL, depend on nothing (they took the Boolean's S too).
  ''' </summary>
  <Fact>
  Public Sub ProprietaDiDitta_LaLeggeLaDittaEIlSalvaDellaFinestraLaCambia()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim par As Object() = {" ", "BNVEBOLL", "Recent", ".", "N", "S", "LastTipoDoc", "B", "ALTRA", "BSVEBOLL"}
    Dim PulisciRecent As Action = Sub()
                                    oCld.ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p1 AND rp_liv2 = @p2", CLE__APP.DBTIPO.DBAZI, par)
                                    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 IN (@p1, @p9)", CLE__APP.DBTIPO.DBAZI, par)
                                  End Sub
    Dim Righe As Func(Of String) = Function() String.Join(" ", oCld.OpenRecordsetPar("SELECT rp_idut, rp_idaz, rp_valprop FROM regprop WHERE rp_liv1 = @p1 AND rp_liv2 = @p2 AND rp_nomprop = @p6 ORDER BY rp_idaz",
                                     CLE__APP.DBTIPO.DBAZI, par).Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!rp_idut).Trim.ToUpper & ":" & NTSCStr(r!rp_idaz).Trim & ":" & NTSCStr(r!rp_valprop)))
    PulisciRecent()
    Cartella(oCld, "BNVEBOLL", "Recent", ".", "N", "S", "N")
    oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p1, @p2, @p3, @p0, @p8, @p0, @p6, @p7)", CLE__APP.DBTIPO.DBAZI, par)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriForm("BN__GREG", "FRM__GREG", host)
        NuovaProprieta(frm, "LastTipoDoc", "Z", "BNVEBOLL", "Recent")
        ChiudiForm(frm, host)
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        Assert.Equal("Z", frm.cbTipoDoc.SelectedValue)
        frm.cbTipoDoc.SelectedValue = "A"
        ChiudiForm(frm, host)
        Assert.Equal(":ALTRA:B :DEMO:A", Righe())
        ' No folders: the window's save makes them, the option's own on operator and company.
        PulisciRecent()
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        ChiudiForm(frm, host)
        Assert.Equal("ADMIN:DEMO:B", Righe())
        frm = ApriForm("BN__GREG", "FRM__GREG", host)
        ApriOpz(frm, "BNVEBOLL", "Recent")
        Assert.Equal("BNVEBOLL . NNN|BNVEBOLL Recent SSN|BSVEBOLL . NNN|BSVEBOLL Recent SSN", String.Join("|", oCld.OpenRecordsetPar("SELECT rd_liv1, rd_liv2, rd_diput || rd_dipaz || rd_diptdoc FROM regdir WHERE rd_liv1 IN (@p1, @p9) ORDER BY rd_liv1, rd_liv2",
                                                                                                                            CLE__APP.DBTIPO.DBAZI, par).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray))))
        Assert.Contains(DirectCast(frm.dsGreg, DataSet).Tables("REGPROP").Rows.Cast(Of DataRow), Function(r) NTSCStr(r!rp_nomprop) = "LastTipoDoc" AndAlso NTSCStr(r!rp_valprop) = "B")
      Finally
        If host IsNot Nothing AndAlso Not host.IsDisposed Then ChiudiForm(frm, host)
        PulisciRecent()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A folder with properties, then its sub-folder with none: the grid shows the empty list with no error box, and a property
  ''' is typed in its new-item row (the grid had kept the position of the first list, past the end of the second).
  ''' </summary>
  <Fact>
  Public Sub SottocartellaSenzaProprieta_ProprietaDigitata()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_diput, rd_dipaz, rd_diptdoc) VALUES (' ', @p0, 'Opz', 'Sub', ' ', ' ', 'N', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, LIV1)
    For Each strNome As String In New String() {"Prima", "Seconda"}
      oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, 'Opz', '.', ' ', ' ', ' ', @p1, '1')", CLE__APP.DBTIPO.DBAZI, LIV1, strNome)
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__GREG", "FRM__GREG", host)
      Try
        Dim nodOpz As TreeNode = ApriOpz(frm).Nodes("business|" & LIV1.ToLower & "|opz")
        frm.grvProp.FocusedRowHandle = 1
        Dim nodSub As TreeNode = nodOpz.Nodes("business|" & LIV1.ToLower & "|opz|sub")
        frm.trGreg.SelectedNode = nodSub
        frm.treGreg_NodeClick(nodSub)
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("range") OrElse t.Contains("list position"))
        ' A click in the new-item line's name and the name typed.
        Dim grid As DataGridView = frm.grProp
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("rp_nomprop")
        grid.BeginEdit(True)
        grid.EditingControl.Text = "ProvaSub"
        grid.NotifyCurrentCellDirty(True)
        Assert.True(grid.EndEdit())
        Assert.Equal("ProvaSub", NTSCStr(DirectCast(frm.dcGreg.Current, DataRowView)!rp_nomprop))
      Finally
        frm.dsGreg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
