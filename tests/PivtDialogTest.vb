Imports Xunit

''' <summary>
''' 257: the pivot control NTSXXPIVT (BNXXPIVT) on CLEXXPIVT (398), hosted on a program window as a
''' screen hosts it (NTSSetParam), its fields made and the rows (table DWAREHE) handed to it.
''' </summary>
Public Class PivtDialogTest
  Private Function Pivot(ByVal frm As FRM__CHIL) As NTSXXPIVT
    Dim ctl As New NTSXXPIVT
    frm.Controls.Add(ctl)
    ctl.NTSSetParam(frm.oMenu, "Pivot", "BSZZPIVT", Nothing)
    Assert.NotNull(ctl.oClePivt)
    ctl.dsPivt = New DataSet
    Dim dtt As DataTable = ctl.dsPivt.Tables.Add("DWAREHE")
    dtt.Columns.Add("agente", GetType(String))
    dtt.Columns.Add("anno", GetType(Integer))
    dtt.Columns.Add("importo", GetType(Decimal))
    For Each r As Object() In New Object()() {New Object() {"A", 2025, 10D}, New Object() {"A", 2025, 5D}, New Object() {"A", 2026, 7D}, _
                                              New Object() {"B", 2025, 3D}, New Object() {"B", 2026, 20D}}
      dtt.Rows.Add(r)
    Next
    ' agente on the rows (3), anno on the columns (0), importo and its double (unbound) as data (1).
    Assert.True(ctl.NTSCreaColonnaPivotGridField("Agente", "agente", "agente", "3", "S", "S"))
    Assert.True(ctl.NTSCreaColonnaPivotGridField("Anno", "anno", "anno", "0", "S", "N"))
    Assert.True(ctl.NTSCreaColonnaPivotGridField("Importo", "importo", "importo", "1", "S", "N"))
    Assert.True(ctl.NTSCreaColonnaPivotGridField("Doppio", "", "doppio", "1", "S", "UN"))
    For i As Integer = 0 To ctl.NTSGetlistPivotCount - 1
      Assert.True(ctl.NTSAddGridControlPivotGridField(i))
    Next
    Assert.True(ctl.NTSSetVarPivotGridField(2, "N", "0.00", "", Nothing, "Importo"))
    Assert.True(ctl.NTSSetVarPivotGridField(3, "UN", "0.00", "[importo] * 2", Nothing, "Doppio"))
    Assert.True(ctl.NTSAssegnaDatiAPivot())
    Return ctl
  End Function

  <Fact>
  Public Sub Pivot_SommePerAgenteEAnno_ETotali()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXPIVT = Pivot(frm)
        Assert.True(ctl.NTSIsPivotCaricata())
        Dim ds As DataSet = Nothing
        Assert.True(ctl.NTSGetCellsValue(ds))
        ' One table per column value (2025, 2026, grand total), a row per agent and the grand total.
        Assert.Equal(New Decimal() {15, 3, 18}, ds.Tables("PIVOT0").Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!importo)).ToArray)
        Assert.Equal(New Decimal() {14, 40, 54}, ds.Tables("PIVOT1").Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!doppio)).ToArray)
        Assert.Equal(New Decimal() {22, 23, 45}, ds.Tables("PIVOT2").Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!importo)).ToArray)
        Assert.Equal(New String() {"A", "B", "Grand Total"}, ds.Tables("RIGHE").Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r(0))).ToArray)
        Assert.Equal(New String() {"2025", "2026", "Grand Total"}, ds.Tables("COLONNE").Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r(0))).ToArray)

        ' Exported as text, agents and years swapped.
        Assert.True(ctl.NTSInvertiRigCol())
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "pivt_zz.txt")
        Assert.True(ctl.NTSExportText(strFile, False, True))
        Dim arRighe() As String = IO.File.ReadAllLines(strFile)
        Assert.Equal("2025", arRighe(2).Split(ControlChars.Tab)(0))
        Assert.Equal("15.00", arRighe(2).Split(ControlChars.Tab)(1).Replace(",", "."))
        IO.File.Delete(strFile)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CampoTestoNeiDati_Rifiutato()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXPIVT = Pivot(frm)
        ' A text field cannot go among the data (FieldAreaChanging): it stays on the rows.
        Assert.True(ctl.NTSSetAreaPosition("agente", "1", 0))
        Assert.Equal(3, ctl.NTSGetArea(0))
        Assert.False(ctl.bPivotHasChanges)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub VariazioneAssoluta_NonPercentuale_EExportXlsFallito()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXPIVT = Pivot(frm)
        ' importo's change from the year before (UNV): 2026 against 2025.
        Assert.True(ctl.NTSCreaColonnaPivotGridField("Variazione", "importo", "variaz", "1", "S", "UNV"))
        Assert.True(ctl.NTSAddGridControlPivotGridField(4))
        Assert.True(ctl.NTSSetVarPivotGridField(4, "UNV", "0.00", "", Nothing, "Variazione"))
        Dim ds As DataSet = Nothing
        Assert.True(ctl.NTSGetCellsValue(ds))
        Assert.Equal(New Decimal() {-8, 17, 9}, ds.Tables("PIVOT1").Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!variaz)).ToArray)
        ' An export that fails is reported and is no success.
        Assert.False(ctl.NTSExportXls(IO.Path.Combine(IO.Path.GetTempPath(), "pivt_no_dir", "zz.xls"), False))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
