Imports Xunit

''' <summary>
''' FRM__CIVA's Cancella (opened through RunChild as CivaFormTest does): the entity's TestPreCancella looks for the
''' code in the company's tables (tabriel, tabvpar ... by codditt); a code used nowhere is deleted.
''' </summary>
Public Class CivaCancellaTest
  <Fact>
  Public Sub TlbCancella_CodiceNonUsato_ToltoDaTabciva()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7108")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7108, 'Da cancellare')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__CIVA", "FRM__CIVA", host)
      Try
        Dim dc As BindingSource = frm.dcCiva
        dc.Position = dc.Find("tb_codciva", 7108)
        frm.tlbCancella.PerformClick()
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("does not exist"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT 1 FROM tabciva WHERE tb_codciva = 7108").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7108")
      End Try
    End Using
  End Sub
End Class
