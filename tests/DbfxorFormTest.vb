Imports Xunit

''' <summary>
''' 236: FRMDBFXOR (BNDBFXOR), the selection dialog of the supplier order generation, on its entity
''' CLEORGNOF (658), handed to it before it opens as its caller does (InitEntity). The selection is
''' checked (CheckSelection) as OK does.
''' </summary>
Public Class DbfxorFormTest
  Private Function Apri(ByRef host As Form) As FRMDBFXOR
    Dim oCle As New CLEORGNOF
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Dim frm As New FRMDBFXOR
    frm.InitEntity(oCle)
    Return DirectCast(ApriDietroLicenza(frm, host), FRMDBFXOR)
  End Function

  <Fact>
  Public Sub CheckSelection_IntervalliValidi_True()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBFXOR = Apri(host)
      Try
        frm.optContoAlcuni.Checked = True
        frm.edContoIni.Text = "100"
        frm.edContoFin.Text = "500"
        frm.optArticoloAlcuni.Checked = True
        frm.edCodartIni.Text = "A"
        frm.edCodartFin.Text = "Z"
        Assert.True(frm.CheckSelection())
        Assert.Empty(op.lstRisposte)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>A first account past the last: refused, with the account range put back to all accounts.</summary>
  <Fact>
  Public Sub CheckSelection_ContoInizialeOltreFinale_Rifiuta()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBFXOR = Apri(host)
      Try
        frm.optContoAlcuni.Checked = True
        frm.edContoIni.Text = "500"
        frm.edContoFin.Text = "100"
        Assert.False(frm.CheckSelection())
        Assert.Equal("0", frm.edContoIni.Text)
        Assert.Equal("999999999", frm.edContoFin.Text)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
