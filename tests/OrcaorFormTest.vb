Imports Xunit

''' <summary>
''' 193: the purge of evaded orders FRMORCAOR_F (BNORCAOR, C#) on CLEORCAOR (542) and CLDORCAOR (032),
''' opened behind the purchase check as RunChild opens it (the demo licence lacks its module); supplier orders of series "Z" year 2001 numbers 919301-919302.
''' </summary>
Public Class OrcaorFormTest
  Private Function Db() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'O' AND td_anno = 2001 AND td_serie = 'Z'")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'O' AND mo_anno = 2001 AND mo_serie = 'Z'")
    oCld.Execute("DELETE FROM keyord WHERE codditt = 'DEMO' AND ko_tipork = 'O' AND ko_anno = 2001 AND ko_serie = 'Z'")
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = 2001 AND mm_serie = 'Z'")
    Return oCld
  End Function

  ''' <summary>An order 919301 evaded, with a row, its key row and a warehouse row drawn from it; 919302 not evaded.</summary>
  Private Function Ordini() As CLD__BASE
    Dim oCld As CLD__BASE = Db()
    oCld.Execute("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_flevas, td_datord) VALUES " & _
                 "('DEMO', 'O', 2001, 'Z', 919301, 'S', '2001-03-10'), ('DEMO', 'O', 2001, 'Z', 919302, 'N', '2001-03-10')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga) VALUES ('DEMO', 'O', 2001, 'Z', 919301, 1), ('DEMO', 'O', 2001, 'Z', 919302, 1)")
    oCld.Execute("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga) VALUES ('DEMO', 'O', 2001, 'Z', 919301, 1)")
    oCld.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga) VALUES " & _
                 "('DEMO', 'B', 2001, 'Z', 919301, 1, 'O', 2001, 'Z', 919301, 1)")
    Return oCld
  End Function

  Private Sub Imposta(ByVal frm As Object, ByVal bOrdfor As Boolean, ByVal strDatord As String, ByVal nDa As Integer, ByVal nA As Integer)
    frm.ckPreven.Checked = False ' the window ticks every type: only the orders are named
    frm.ckImpcli.Checked = False
    frm.ckOrdfor.Checked = bOrdfor
    frm.edDatord.Text = strDatord
    frm.ckSerie.Checked = True
    frm.edSerie.Text = "Z"
    frm.edAnno.Text = "2001"
    frm.edDanumord.Text = nDa.ToString
    frm.edAnumord.Text = nA.ToString
  End Sub

  Private Function Conta(ByVal oCld As CLD__BASE, ByVal strSQL As String) As Integer
    Return oCld.OpenRecordset(strSQL).Rows.Count
  End Function

  <Fact>
  Public Sub TlbEsegui_OrdineEvaso_Cancellato()
    Dim oCld As CLD__BASE = Ordini()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMORCAOR_F, host)
      Try
        Imposta(frm, True, "31/12/2001", 919300, 919309)
        frm.tlbEsegui.PerformClick()
        Application.DoEvents()
        Assert.Equal(0, Conta(oCld, "SELECT 1 FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'O' AND td_anno = 2001 AND td_serie = 'Z' AND td_numord = 919301"))
        Assert.Equal(0, Conta(oCld, "SELECT 1 FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'O' AND mo_anno = 2001 AND mo_serie = 'Z' AND mo_numord = 919301"))
        Assert.Equal(0, Conta(oCld, "SELECT 1 FROM keyord WHERE codditt = 'DEMO' AND ko_tipork = 'O' AND ko_anno = 2001 AND ko_serie = 'Z'"))
        ' The order not evaded stays; the warehouse row stays, unlinked and closed.
        Assert.Equal(1, Conta(oCld, "SELECT 1 FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'O' AND td_anno = 2001 AND td_serie = 'Z' AND td_numord = 919302"))
        Assert.Equal(1, Conta(oCld, "SELECT 1 FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = 2001 AND mm_serie = 'Z' AND mm_ornum = 0 AND mm_salcon = 'C'"))
        Assert.Contains(op.lstRisposte, Function(s) s <> "")
        Assert.True(CBool(frm.tlbEsegui.Enabled))
      Finally
        ChiudiForm(frm, host)
        Db()
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbEsegui_NessunTipoONumeriInvertitiODataVuota_NonCancella()
    Dim oCld As CLD__BASE = Ordini()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMORCAOR_F, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCaor, CLEORCAOR).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Imposta(frm, False, "31/12/2001", 919300, 919309)
        frm.tlbEsegui.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("almeno un tipo"))
        Imposta(frm, True, "31/12/2001", 919309, 919300)
        frm.Esegui()
        Assert.Contains(lstMsg, Function(s) s.Contains("non può essere maggiore"))
        Imposta(frm, True, "", 919300, 919309)
        frm.tlbEsegui.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("data ordine valida"))
        Assert.Equal(2, Conta(oCld, "SELECT 1 FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'O' AND td_anno = 2001 AND td_serie = 'Z'"))
      Finally
        ChiudiForm(frm, host)
        Db()
      End Try
    End Using
  End Sub

  ''' <summary>The toolbar shows Esegui, Guida and Esci, each by its caption (their glyphs are blank placeholders, or none).</summary>
  <Fact>
  Public Sub Barra_MostraEseguiGuidaEsci()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMORCAOR_F, host)
      Try
        Dim lst As New List(Of String)
        For Each it As ToolStripItem In DirectCast(frm.barDockControlTop, Control).Controls.OfType(Of ToolStrip).Single.Items
          If Not TypeOf it Is ToolStripSeparator AndAlso it.Visible AndAlso (it.DisplayStyle And ToolStripItemDisplayStyle.Text) <> 0 Then lst.Add(it.Text)
        Next
        Assert.Equal(New String() {"Esegui", "Guida", "Esci"}, lst.ToArray)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>Esc on the question "procedere?" (Yes/No, No the default) does nothing: the box stays until answered, here No, and nothing is purged.</summary>
  <Fact>
  Public Sub TlbEsegui_EscSullaDomanda_NonCancella()
    Dim oCld As CLD__BASE = Ordini()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Tasto = Keys.Escape, .Risposta = DialogResult.No}
      Dim frm As Object = ApriDietroLicenza(New FRMORCAOR_F, host)
      Try
        Imposta(frm, True, "31/12/2001", 919300, 919309)
        PremiTasto(frm.edSerie, Keys.Control Or Keys.F7)
        Assert.Equal(1, op.lstTesti.Count)
        Assert.Contains("procedere?", op.lstTesti(0))
        Assert.Equal(1, Conta(oCld, "SELECT 1 FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'O' AND td_anno = 2001 AND td_serie = 'Z' AND td_numord = 919301"))
      Finally
        ChiudiForm(frm, host)
        Db()
      End Try
    End Using
  End Sub

  ''' <summary>Anno refused (1800): after the message, the box in the frame fmAttenzione is drawn as it is (enabled), not as painted while the box was open.</summary>
  <Fact>
  Public Sub EdAnno_DopoIlMessaggio_DisegnatoAbilitato()
    Dim host As Form = Nothing
    ' the operator reads the message a while (a key typed before answering), as the window behind is painted meanwhile
    Using op As New OperatoreCheRisponde With {.Lettera = "x"}
      Dim frm As Object = ApriDietroLicenza(New FRMORCAOR_F, host)
      Try
        Dim ed As Control = frm.edAnno
        Assert.Same(frm.fmAttenzione, ed.Parent)
        ed.Focus()
        Digita(ed, "1800")
        PremiTasto(ed, Keys.Tab)
        Application.DoEvents()
        Assert.Contains("1900 e 2099", Assert.Single(op.lstTesti))
        Dim strVisto As String = Schermata(ed)
        ed.Refresh()
        Assert.Equal(Schermata(ed), strVisto)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
