''' <summary>
''' The progress window of the sale's completion (FRMREGSRE.ApriTotali): shown while the sale is
''' closed, it tells the step under way (AggiornaTesto).
''' </summary>
Public Class FRMRESPLA
  Inherits FRM__CHIL

  Public lbTesto As NTSLabel

  Public Sub New()
    MyBase.New()
    Name = "FRMRESPLA"
    Text = "Attendere..."
    FormBorderStyle = FormBorderStyle.FixedDialog
    ControlBox = False
    ClientSize = New Size(400, 60)
    lbTesto = New NTSLabel
    lbTesto.SetBounds(12, 12, 376, 36)
    lbTesto.TextAlign = ContentAlignment.MiddleCenter
    Controls.Add(lbTesto)
  End Sub

  ''' <summary>Shows the step strTesto at once (the work goes on in the caller's thread).</summary>
  Public Overridable Sub AggiornaTesto(ByVal strTesto As String)
    lbTesto.Text = strTesto
    lbTesto.Refresh()
    Application.DoEvents()
  End Sub
End Class

''' <summary>
''' The VAT and contra-account summaries of the sale (FRMRETOTA's cmdCastelletti): the window of
''' the sales document's summaries (FRMVECAST) on the point of sale's entity, with its VAT date.
''' </summary>
Public Class FRMRECAST
  Inherits FRMVECAST

  Public oCleGsre As CLEREGSRE = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMRECAST"
  End Sub

  Public Overloads Sub InitEntity(ByVal oCle As CLEREGSRE)
    oCleGsre = oCle
    If oCle IsNot Nothing AndAlso oCle.dttEt.Rows.Count > 0 AndAlso Not IsDBNull(oCle.dttEt.Rows(0)!et_dtcomiva) Then
      edDtcomiva.Text = NTSCStr(oCle.dttEt.Rows(0)!et_dtcomiva)
    End If
  End Sub
End Class
