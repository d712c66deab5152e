Imports System.Windows.Forms
Imports System.Drawing.Color

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMRESCCL
  Inherits FRM__CHIL
#Region "Dichiarazioni"

#End Region

#Region "Controlli"
#End Region

  Public Overridable Sub opTotale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opTotale.CheckedChanged
    Dim dtrRowDett As DataRow
    Dim sRepError As String
    Dim sTipoRiga As String
    Try
      If opTotale.Checked = False Then
        Exit Sub
      End If
      oCleSccl.GetDettaglioTotale(NTSCInt(Me.oCallParams.dPar1), NTSCDate(edDaData.Text), NTSCDate(edAData.Text), dttTotale)
      dttTotale.Columns.Add("backcolor_xx_tipork", GetType(Int32))
      For Each dtrRowDett In dttTotale.Rows
        sTipoRiga = NTSCStr(dtrRowDett.Item("xx_tipo"))
        If sTipoRiga = "D" Then
          dtrRowDett.Item("backcolor_xx_tipork") = DarkSalmon.ToArgb
        ElseIf sTipoRiga = "C" Then
          dtrRowDett.Item("backcolor_xx_tipork") = RosyBrown.ToArgb
        ElseIf sTipoRiga = "P" Then
          dtrRowDett.Item("backcolor_xx_tipork") = Orange.ToArgb
        Else
          dtrRowDett.Item("backcolor_xx_tipork") = -1
        End If
      Next
      dttTotale.AcceptChanges()
      Me.dcTotale.DataSource = Me.dttTotale
      Me.grTotale.DataSource = Me.dcTotale
      Me.pnContabile.Visible = False
      Me.pnCreditiClie.Visible = False
      Me.pnDocumentoVend.Visible = False
      Me.GctlSetVisEnab(Me.pnSaldoTotale, True)
    Catch ex As Exception
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opDocVendita_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opDocVendita.CheckedChanged
    Try
      If Me.opDocVendita.Checked = False Then
        Exit Sub
      End If
      oCleSccl.GetDettaglioDocVendita(NTSCInt(Me.oCallParams.dPar1), Me.dttDocumenti)
      Me.dttDocumenti.AcceptChanges()
      Me.dcDocumenti.DataSource = Me.dttDocumenti
      Me.grDoc.DataSource = Me.dcDocumenti
      Me.pnContabile.Visible = False
      Me.pnCreditiClie.Visible = False
      Me.GctlSetVisEnab(Me.pnDocumentoVend, True)
      Me.pnSaldoTotale.Visible = False
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opCreditiClie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCreditiClie.CheckedChanged
    Try
      If Me.opCreditiClie.Checked = False Then
        Exit Sub
      End If
      oCleSccl.GetDettaglioCreditiClie(NTSCInt(Me.oCallParams.dPar1), Me.dttCreditiClie)
      Me.dttCreditiClie.AcceptChanges()
      Me.dcCreditiClie.DataSource = Me.dttCreditiClie
      Me.grCreditiClie.DataSource = Me.dcCreditiClie
      Me.pnContabile.Visible = False
      Me.GctlSetVisEnab(Me.pnCreditiClie, True)
      Me.pnDocumentoVend.Visible = False
      Me.pnSaldoTotale.Visible = False
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opContabile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opContabile.CheckedChanged
    Try
      If Me.opContabile.Checked = False Then
        Exit Sub
      End If
      oCleSccl.GetDettaglioContabile(NTSCInt(Me.oCallParams.dPar1), NTSCInt(IIf(Me.opCronologico.Checked, 1, 0)), Me.dttContabile)
      Me.dttContabile.AcceptChanges()
      Me.dcContabile.DataSource = Me.dttContabile
      Me.grContabile.DataSource = Me.dcContabile
      Me.GctlSetVisEnab(Me.pnContabile, True)
      Me.pnCreditiClie.Visible = False
      Me.pnDocumentoVend.Visible = False
      Me.pnSaldoTotale.Visible = False
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub opCronologico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCronologico.CheckedChanged
    Try
      opContabile_CheckedChanged(Me, Nothing)
      If Me.opCronologico.Checked = True Then
        GctlSetVisEnab(pn_importo, True)
        GctlSetVisEnab(pn_numpar, True)
        GctlSetVisEnab(pn_alfpar, True)
        GctlSetVisEnab(pn_annpar, True)
        GctlSetVisEnab(pn_causale, True)
        GctlSetVisEnab(xx_causale, True)
        GctlSetVisEnab(pn_numreg, True)
        GctlSetVisEnab(pn_datreg, True)

        pn_conto.Visible = False
        xx_conto.Visible = False
        pn_impval.Visible = False
        pn_cambio.Visible = False
        pn_codvalu.Visible = False
        xx_codvalu.Visible = False

        GctlSetVisEnab(pn_numpro, True)
        GctlSetVisEnab(pn_descr, True)

      Else
        GctlSetVisEnab(pn_importo, True)
        GctlSetVisEnab(pn_numpar, True)
        GctlSetVisEnab(pn_alfpar, True)
        GctlSetVisEnab(pn_annpar, True)
        pn_causale.Visible = False
        xx_causale.Visible = False
        pn_numreg.Visible = False
        pn_datreg.Visible = False
        pn_impval.Visible = False
        pn_codvalu.Visible = False
        xx_codvalu.Visible = False
        pn_numpro.Visible = False
        pn_cambio.Visible = False
        GctlSetVisEnab(pn_descr, True)

        GctlSetVisEnab(pn_conto, True)
        GctlSetVisEnab(xx_conto, True)
        If oCleSccl.bRiferimFattureInCG = True Then
          GctlSetVisEnab(pn_descr, True)
        End If
      End If
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdCercaDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCercaDoc.Click
    Try
      opTotale_CheckedChanged(Me, Nothing)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdNuovoIncasso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuovoIncasso.Click
    Dim oCallParamsLocal As New CLE__CLDP
    Try
      oCallParamsLocal.dPar1 = Me.oCallParams.dPar1
      oCallParamsLocal.bPar1 = True
      Me.oMenu.RunChild("SytaVan", "FRMREMOCA", "", Me.DittaCorrente, "", "BNREMOCA", oCallParamsLocal, "", True, False)
      GetDati()
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdStoricoAcquisti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStoricoAcquisti.Click
    Dim oCallParamsLocal As New CLE__CLDP
    Try
      oCallParamsLocal.dPar1 = Me.oCallParams.dPar1
      Me.oMenu.RunChild("SytaVan", "FRMRESTOR", "", Me.DittaCorrente, "", "BNRESTOR", oCallParamsLocal, "", True, True)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
    Try
      Me.Close()
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub edContabile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edContabile.TextChanged
    Try
      SettaColoreTextBox(sender)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub edCreditiClie_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCreditiClie.TextChanged
    Try
      SettaColoreTextBox(sender)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub edDocVendita_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edDocVendita.TextChanged, edTotaleDoc.TextChanged
    Try
      SettaColoreTextBox(sender)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub edTotale_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edTotale.TextChanged
    Try
      SettaColoreTextBox(sender)
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub grvSaldoTotale_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvSaldoTotale.CustomDrawCell
    Try
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Function GetDati() As Boolean
    Try
      Dim decContabile, decCreditiClienti, decDocVendita As Decimal
      Dim sRagsocRisc As String = ""
      Dim tblParamSaldi As New DataTable
      If oCleSccl.GetInfoTotali(NTSCInt(Me.oCallParams.dPar1), decContabile, decCreditiClienti, decDocVendita, sRagsocRisc, tblParamSaldi) = False Then
        Me.Close()
        Return False
      End If

      Me.opPartite.Visible = NTSCStr(tblParamSaldi.Rows(0).Item("an_partite")) = "S" OrElse NTSCStr(tblParamSaldi.Rows(0).Item("an_scaden")) = "S"

      Me.edContabile.Text = NTSCStr(decContabile)
      Me.edCreditiClie.Text = NTSCStr(decCreditiClienti)
      Me.edDocVendita.Text = NTSCStr(decDocVendita)
      Me.edTotale.Text = NTSCStr(decContabile + decCreditiClienti + decDocVendita)
      Me.lbCliente.Text = Me.oCallParams.dPar1 & " " & sRagsocRisc

      Me.edTotaleDoc.TextDec = Me.oCleSccl.TotaleDocumentiVen(NTSCInt(Me.oCallParams.dPar1))

      Return True
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub SettaColoreTextBox(ByVal edBox As NTSTextBoxNum)
    Try
      If NTSCDec(edBox.Text) > 0 Then
        edBox.BackColor = System.Drawing.Color.MistyRose
      ElseIf NTSCDec(edBox.Text) = 0 Then
        edBox.BackColor = System.Drawing.Color.White
      Else
        edBox.BackColor = System.Drawing.Color.PaleGreen
      End If
    Catch ex As Exception
      Dim sRepError As String
      sRepError = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
