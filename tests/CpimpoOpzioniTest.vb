Imports Xunit

''' <summary>
''' 152: FRMCPIMPO, the window of FRMCPIMCO's Importa (a configurator's boxes imported into another), opened behind the
''' licence check as RunChild does next: its option buttons for the boxes' codes.
''' </summary>
Public Class CpimpoOpzioniTest
  ''' <summary>The prefix option clicked makes Prefisso/Suffisso writable; the first option (no code) makes it not again.</summary>
  <Fact>
  Public Sub OpzionePrefisso_Cliccata_PrefissoScrivibile()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMPO, host)
      Try
        Assert.False(frm.edPrefsuf.Enabled)
        Clicca(frm.optCodcasella2, 5)
        Assert.True(frm.optCodcasella2.Checked)
        Assert.True(frm.edPrefsuf.Enabled)
        Clicca(frm.optCodcasella1, 5)
        Assert.True(frm.optCodcasella1.Checked)
        Assert.False(frm.edPrefsuf.Enabled)
      Finally
        frm.bControlBox = False
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
