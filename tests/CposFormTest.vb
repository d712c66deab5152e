Imports Xunit

''' <summary>
''' 114: the POS table window FRM__CPOS (BN__CPOS) on CLE__CPOS (351) and CLD__CPOS (350). Its module
''' (ModuliSup 4096) is not in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it
''' behind that check, created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class CposFormTest
  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRM__CPOS, host)
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcpos (codditt, tb_codcpos, tb_descpos, tb_filein, tb_fileout, tb_timeout, tb_bloccapaga, tb_cfgnum1, tb_cfgnum2) VALUES ('DEMO', 9113, 'POS di prova', 'c:\pos\in', 'c:\pos\out', 30, 'N', 0, 0)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos IN (9113, 9114)")
    oCld.Execute("DELETE FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = 'ZZCPOS'")
  End Sub

  ''' <summary>A new POS 9114 from the toolbar, with description strDescr, saved.</summary>
  Private Sub NuovoPos(ByVal frm As Object, ByVal strDescr As String)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcCpos.Current, DataRowView)
    drv("tb_codcpos") = 9114
    drv("tb_descpos") = strDescr
    drv("tb_filein") = "c:\pos\cmd.txt"
    drv("tb_fileout") = "c:\pos\ris.txt"
    drv.EndEdit()
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoPos_EInTabcpos()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovoPos(frm, "Cassa 2")
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_descpos, tb_filein, tb_bloccapaga FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9114")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Cassa 2", NTSCStr(dtt.Rows(0)!tb_descpos))
        Assert.Equal("N", NTSCStr(dtt.Rows(0)!tb_bloccapaga))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub DescrizioneVuotaEPosInUso_Rifiutati()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabrepc (codditt, tb_codrepc, tb_codcpos) VALUES ('DEMO', 'ZZCPOS', 9113)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      ' The licence stays in force: the start's path refuses the program.
      Dim oMenu As New CLE__MENU
      oMenu.Init(NuovaApp())
      Assert.False(oMenu.RunChild("SytaVan", "FRM__CPOS", "", Ditta, "", "BN__CPOS", Nothing, "", False, True))
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCpos, CLE__CPOS).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' A POS without description is not saved.
        NuovoPos(frm, " ")
        Assert.Contains(lstMsg, Function(s) s.Contains("descrizione"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9114").Rows.Count)
        frm.dsCpos.RejectChanges()
        frm.oCleCpos.bHasChanges = False
        ' The POS that a cash point uses is not deleted.
        Dim bs As BindingSource = frm.dcCpos
        bs.Position = bs.Find("tb_codcpos", 9113)
        frm.tlbCancella.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("9113") AndAlso s.Contains("punto cassa"))
        Assert.Equal(1, oCld.OpenRecordset("SELECT * FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9113").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A description typed in its box and saved from the toolbar without leaving the box (a toolbar click keeps the focus) is saved.</summary>
  <Fact>
  Public Sub TlbSalva_DescrizioneDigitataSenzaUscire_Salvata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim bs As BindingSource = frm.dcCpos
        bs.Position = bs.Find("tb_codcpos", 9113)
        Digita(frm.edTb_descpos, "Cassa bar")
        frm.tlbSalva.PerformClick()
        Assert.Equal("Cassa bar", NTSCStr(oCld.OpenRecordset("SELECT tb_descpos FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9113").Rows(0)!tb_descpos))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
