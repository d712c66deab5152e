' Handles the call-entry form's choice between two mutually exclusive input modes (edOp_persona
' versus the edOp_respcl code) and fills lead and article from a typed serial number (matricola).
' The two option handlers only act on the button that became checked, so each toggle runs exactly
' one branch. A validated serial number flows into InizializzaCampiDaMatricole, which asks the
' shared oCleIchi entity for matching serial records and leads and writes the results back into
' the form fields.
Imports SytaVan.CLN__STD


Partial Public Class FRMCSICHI
    Inherits FRM__CHIL

    Public Overridable Sub opPersona0_CheckedChanged(sender As Object, e As EventArgs) Handles opPersona0.CheckedChanged
        Try
            ' CheckedChanged also fires on the button being unchecked; the test keeps only the
            ' newly selected option acting.
            If opPersona0.Checked Then
                ' The edOp_persona field is also cleared and disabled, so neither text field stays
                ' editable under this option.
                GctlSetVisEnab(edOp_respcl, False)
                edOp_persona.Text = ""
                edOp_persona.Enabled = False
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opPersona1_CheckedChanged(sender As Object, e As EventArgs) Handles opPersona1.CheckedChanged
        Try
            If opPersona1.Checked Then
                GctlSetVisEnab(edOp_persona, False)
                ' The code is reset to "0" rather than blank, with its description label emptied
                ' to match.
                edOp_respcl.Text = "0"
                lbXx_respcl.Text = ""
                edOp_respcl.Enabled = False
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edOp_matric1_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edOp_matric1.ValidatedAndChanged
        Dim vTbl As New DataTable
        Try
            ' A blank serial number skips the lookup, so clearing the field leaves lead and
            ' article untouched.
            If edOp_matric1.Text.Trim = "" Then Exit Sub

            InizializzaCampiDaMatricole()

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            vTbl.Clear()
            vTbl.Dispose()
        End Try
    End Sub

    Public Overridable Sub InizializzaCampiDaMatricole()
        Dim vTbl, vTblRet As DataTable
        Dim sMsg As String = ""

        vTblRet = New DataTable
        vTbl = New DataTable
        Try

            ' Runs only when the entity flag allows starting from a serial number and no lead or
            ' article is set yet. `And` evaluates all three tests, so edOp_codlead is parsed even
            ' when the flag is off.
            If oCleIchi.bPartiDaMatricola And NTSCInt(edOp_codlead.Text) = 0 And edOp_codart.Text.Trim = "" Then
                If oCleIchi.RitornaNNMATRICSDaMatricola(edOp_matric1.Text, vTblRet) Then
                    ' Several matching records make the lead ambiguous, so the user is only told
                    ' which leads hold it and no field is filled.
                    If vTblRet.Rows.Count > 1 Then
                        sMsg = oApp.Tr(Me, 130286341516725390, "Attenzione!" & vbCrLf & "La matricola digitata risulta presente nellAnagrafica Matricole (parco), dei seguenti Leads:")
                        Dim vRow As DataRow
                        For i As Integer = 0 To vTblRet.Rows.Count - 1
                            vRow = vTblRet.Rows(i)

                            ' The " - " separator is added only when a description exists: conto
                            ' 1001 with an empty an_descr1 gives " --> Cliente 1001".
                            sMsg = sMsg & vbCrLf & " --> Cliente " & NTSCStr(vRow("rl_conto")) & IIf(NTSCStr(vRow("an_descr1")).Trim <> "", " - ", "").ToString & NTSCStr(vRow("an_descr1")).Trim _
                                    & vbCrLf & "     Articolo " & NTSCStr(vRow("rl_codart")) & IIf(NTSCStr(vRow("ar_descr")).Trim <> "", " - ", "").ToString & NTSCStr(vRow("ar_descr")).Trim
                            vRow = Nothing
                        Next
                        oApp.MsgBoxInfo(sMsg)
                    Else
                        'Mi ritorna il numero del Lead...
                        If oCleIchi.RitornaLeads(vTblRet.Rows(0), vTbl) Then
                            edOp_codlead.NTSTextDB = NTSCStr(vTbl.Rows(0)("le_codlead"))
                        End If

                        'Metto qui l'articolo solo se c'è una matricola
                        edOp_codart.NTSTextDB = NTSCStr(vTblRet.Rows(0)("rl_codart"))
                    End If
                End If
            End If

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' The Finally block still runs after Exit Sub, so both tables are released on error
            ' too.
            Exit Sub
        Finally
            vTblRet.Clear()
            vTblRet.Dispose()
            vTbl.Clear()
            vTbl.Dispose()
        End Try

    End Sub

End Class
