' Sets up the form's filter controls for the button code it receives. Three separate Select Case
' blocks, each keyed on the same code, handle in turn the report checkbox, the account field
' versus the lead fields, and the destination fields.
Partial Public Class FRMCSSTAA
  Inherits FRM__CHIL

  ''' <summary> 
  ''' Abilita/Disabilita i controlli in base al pulsante scelto
  ''' </summary> 
  Public Overridable Function EnableDisable(ByVal lPulsante As Integer) As Boolean
    Dim sMsgErr As String
    Try

      ' Only code 0 passes the report checkbox to GctlSetVisEnab; any other code unchecks and
      ' disables it.
      Select Case lPulsante
        Case 0
          GctlSetVisEnab(ckReportBSCSGCHI, False)
        Case Else
          ckReportBSCSGCHI.Checked = False
          ckReportBSCSGCHI.Enabled = False
      End Select
      ' Codes 6 to 11 reset the lead and key fields to "0" with blank descriptions; any other code
      ' resets the account instead, so code 3 leaves edConto at "0".
      Select Case lPulsante
        Case 6, 7, 8, 9, 10, 11
          'leads
          GctlSetVisEnab(edConto, False)
          edCodlead.Text = "0"
          lbXx_codlead.Text = ""
          edCodchia.Text = "0"
          lbXx_codchia.Text = ""
          edCodlead.Enabled = False
          edCodchia.Enabled = False
          ckSelFiltriLeads.Checked = False
          ckSelFiltriLeads.Enabled = False
        Case Else
          GctlSetVisEnab(edCodlead, False)
          GctlSetVisEnab(edCodchia, False)
          GctlSetVisEnab(ckSelFiltriLeads, False)
          edConto.Text = "0"
          lbXx_conto.Text = ""
          edConto.Enabled = False
      End Select
      ' Outside codes 6 to 11, the destination checkbox and field are cleared and disabled.
      Select Case lPulsante
        Case 6, 7, 8, 9, 10, 11
          GctlSetVisEnab(ckCoddest, False)
        Case Else
          ckCoddest.Checked = False
          ckCoddest.Enabled = False
          edCoddest.Text = "0"
          lbXx_coddest.Text = ""
          edCoddest.Enabled = False
      End Select

      ' True is returned only when every step succeeds; after an exception the function ends with
      ' Boolean's default False.
      EnableDisable = True
      Exit Function
    Catch ex As Exception
      ' The exception goes to the shared handler together with the application's error info and
      ' log file.
      sMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Function
    End Try

  End Function

End Class
