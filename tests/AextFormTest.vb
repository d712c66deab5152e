Imports Xunit

''' <summary>
''' 058: the extra-field definitions FRM__AEXT (BN__AEXT) on CLE__AEXT (380) and CLD__AEXT (379),
''' opened through RunChild; the record type is picked in its dialog FRM__AEMD (381).
''' </summary>
Public Class AextFormTest
  ''' <summary>Picks strTipo in the dialog FRM__AEMD when it opens and confirms it; a dialog still open after that (type refused) is cancelled.</summary>
  Private Class SceltaTipo
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private strTipo As String
    Private dlgConfermato As Form = Nothing
    Public nRifiuti As Integer = 0

    Public Sub New(ByVal strTipoIn As String)
      strTipo = strTipoIn
      tmr.Interval = 150
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim lstForm As New List(Of Form)
      For Each f As Form In Application.OpenForms
        lstForm.Add(f)
      Next
      If lstForm.Exists(Function(f) f.GetType.Name.Contains("MessageBox")) Then Exit Sub
      For Each f As Form In lstForm
        If f.GetType.Name = "FRM__AEMD" AndAlso f.Visible Then
          Dim dlg As Object = f
          If f Is dlgConfermato Then
            nRifiuti += 1
            dlg.cmdAnnulla.PerformClick()
          Else
            dlgConfermato = f
            dlg.cbTipork.SelectedValue = strTipo
            dlg.cmdOk.PerformClick()
          End If
          Exit For
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM tabaext WHERE codditt = 'DEMO' AND tb_tipork IN ('U', 'M')")
    oCld.Execute("DELETE FROM anaext WHERE codditt = 'DEMO' AND ax_tipork IN ('U', 'M')")
    oCld.Execute("DELETE FROM anaubic WHERE codditt = 'DEMO' AND au_ubicaz = 'ZZT058'")
  End Sub

  Private Sub Premi(ByVal tlb As Object, ByVal strTipo As String)
    Using New SceltaTipo(strTipo)
      tlb.PerformClick()
    End Using
  End Sub

  ''' <summary>A control of the window (the designer declares them Friend).</summary>
  Private Function Ctl(ByVal frm As Object, ByVal strNome As String) As Object
    Return frm.GetType.GetProperty(strNome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(frm, Nothing)
  End Function

  Private Function Descr1(ByVal oCld As CLD__BASE, ByVal strTipo As String) As DataTable
    Return oCld.OpenRecordsetPar("SELECT tb_descr1 FROM tabaext WHERE codditt = 'DEMO' AND tb_tipork = @p0", CLE__APP.DBTIPO.DBAZI, strTipo)
  End Function

  ''' <summary>A new definition of the locations (U) is saved and gives the location of the test its extra-field row; then changed and deleted.</summary>
  <Fact>
  Public Sub Definizione_NuovaModificataCancellata_InTabaext()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO anaubic (codditt, au_magaz, au_ubicaz) VALUES ('DEMO', 9, 'ZZT058')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__AEXT", "FRM__AEXT", host)
      Try
        Premi(Ctl(frm, "tlbNuovo"), "U")
        Assert.Equal(2, CInt(frm.nEditMode))
        DirectCast(frm.dcAext.Current, DataRowView)("tb_descr1") = "Scaffale"
        Ctl(frm, "tlbSalva").PerformClick()
        ' Save? and generate the attributes? both answered Yes.
        Assert.Equal(2, op.lstRisposte.Count)
        Assert.Equal("Scaffale", NTSCStr(Descr1(oCld, "U").Rows(0)!tb_descr1))
        Assert.Equal(1, oCld.OpenRecordset("SELECT ax_tipork FROM anaext WHERE codditt = 'DEMO' AND ax_tipork = 'U' AND ax_magaz = 9 AND ax_ubicaz = 'ZZT058'").Rows.Count)

        Premi(Ctl(frm, "tlbApri"), "U")
        Assert.Equal(1, CInt(frm.nEditMode))
        Assert.Equal("Scaffale", NTSCStr(Ctl(frm, "edTb_descr1").Text))
        DirectCast(frm.dcAext.Current, DataRowView)("tb_descr1") = "Ripiano"
        Ctl(frm, "tlbSalva").PerformClick()
        Assert.Equal("Ripiano", NTSCStr(Descr1(oCld, "U").Rows(0)!tb_descr1))

        Premi(Ctl(frm, "tlbApri"), "U")
        Ctl(frm, "tlbCancella").PerformClick()
        Assert.Equal(0, Descr1(oCld, "U").Rows.Count)
        ' The records keep their extra fields: only the definition goes.
        Assert.Equal(1, oCld.OpenRecordset("SELECT ax_tipork FROM anaext WHERE codditt = 'DEMO' AND ax_tipork = 'U' AND ax_ubicaz = 'ZZT058'").Rows.Count)
        Assert.Equal(0, CInt(frm.nEditMode))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A second new definition of a type already defined is refused in the dialog: the window stays idle.</summary>
  <Fact>
  Public Sub Nuovo_TipoGiaDefinito_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabaext (codditt, tb_tipork, tb_descr1) VALUES ('DEMO', 'U', 'Esistente')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__AEXT", "FRM__AEXT", host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAext, CLE__AEXT).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Using st As New SceltaTipo("U")
          Ctl(frm, "tlbNuovo").PerformClick()
          Assert.Equal(1, st.nRifiuti)
        End Using
        Assert.Contains(lstMsg, Function(s) s.Contains("già definite"))
        ' shown to the operator by the screen, while FRM__AEMD is open
        Assert.Contains(op.lstTesti, Function(s) s.Contains("già definite"))
        Assert.Equal(0, CInt(frm.nEditMode))
        Assert.Equal("Esistente", NTSCStr(Descr1(oCld, "U").Rows(0)!tb_descr1))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A new definition of the serial numbers (M) with no serial number in the company is saved, but no extra-field row can be made: the form says so.</summary>
  <Fact>
  Public Sub Salva_NessunRecordDelTipo_NessunAttributo()
    Dim oCld As CLD__BASE = Dati()
    Assert.Equal(0, oCld.OpenRecordset("SELECT rl_matric FROM nnmatrics WHERE codditt = 'DEMO'").Rows.Count)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__AEXT", "FRM__AEXT", host)
      Try
        Premi(Ctl(frm, "tlbNuovo"), "M")
        DirectCast(frm.dcAext.Current, DataRowView)("tb_descr1") = "Lotto"
        Ctl(frm, "tlbSalva").PerformClick()
        ' Save?, generate? and then the notice that there are no serial numbers.
        Assert.Equal(3, op.lstRisposte.Count)
        Assert.Equal(1, Descr1(oCld, "M").Rows.Count)
        Assert.Equal(0, oCld.OpenRecordset("SELECT ax_tipork FROM anaext WHERE codditt = 'DEMO' AND ax_tipork = 'M'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
