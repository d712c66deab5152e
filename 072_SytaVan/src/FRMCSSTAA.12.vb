' Handles two checkboxes that each govern a pair of start and end date fields, and provides a
' helper that rewrites single quotes in a string. When a box is checked, its labels and edit
' fields are passed False through GctlSetVisEnab, and the edits get the fixed range 01/01/1900 to
' 31/12/2099 through IntSetDate. When a box is unchecked, the edits are cleared, and the labels
' and edits are disabled. Every member sends exceptions to GestError, with the form and oApp's
' error settings.
Imports SytaVan.CLN__STD

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    Public Overridable Sub ckNnr_Datadec_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckNnr_Datadec.CheckedChanged
        Try

            If ckNnr_Datadec.Checked = True Then
                'Sparisce date
                Me.GctlSetVisEnab(Me.lbNnr_Datadecini, False)
                Me.GctlSetVisEnab(Me.lbNnr_Datadecfin, False)
                Me.GctlSetVisEnab(Me.edNnr_Datadecini, False)
                Me.GctlSetVisEnab(Me.edNnr_Datadecfin, False)

                ' The fields are hidden but still hold the widest fixed range rather than being
                ' left empty.
                Me.edNnr_Datadecini.Text = IntSetDate("01/01/1900")
                Me.edNnr_Datadecfin.Text = IntSetDate("31/12/2099")

                Me.edNnr_Datadecini.Focus()
            Else
                Me.lbNnr_Datadecini.Enabled = False
                Me.lbNnr_Datadecfin.Enabled = False

                ' Unchecking leaves both bounds empty, unlike the checked branch, which fills
                ' them.
                Me.edNnr_Datadecini.Text = ""
                Me.edNnr_Datadecfin.Text = ""

                Me.edNnr_Datadecini.Enabled = False
                Me.edNnr_Datadecfin.Enabled = False

            End If

        Catch ex As Exception
            Dim tstrError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as the Datadec handler, applied to the Datascad label and edit fields.
    ''' </summary>
    Public Overridable Sub ckNnr_Datascad_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckNnr_Datascad.CheckedChanged
        Try

            If ckNnr_Datascad.Checked = True Then
                'Sparisce date
                Me.GctlSetVisEnab(Me.lbNnr_Datascadini, False)
                Me.GctlSetVisEnab(Me.lbNnr_Datascadfin, False)
                Me.GctlSetVisEnab(Me.edNnr_Datascadini, False)
                Me.GctlSetVisEnab(Me.edNnr_Datascadfin, False)

                Me.edNnr_Datascadini.Text = IntSetDate("01/01/1900")
                Me.edNnr_Datascadfin.Text = IntSetDate("31/12/2099")

                Me.edNnr_Datascadini.Focus()
            Else
                Me.lbNnr_Datascadini.Enabled = False
                Me.lbNnr_Datascadfin.Enabled = False

                Me.edNnr_Datascadini.Text = ""
                Me.edNnr_Datascadfin.Text = ""

                Me.edNnr_Datascadini.Enabled = False
                Me.edNnr_Datascadfin.Enabled = False

            End If

        Catch ex As Exception
            Dim tstrError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Function ReplaceSQLApice(ByVal strIn As String) As String
        Try

            'sostituisce tutti gli apici
            Dim StrApice As String = "' + " & Chr(34) & "'" & Chr(34) & " + '"
            Dim pos As Integer = InStr(1, strIn, "'")
            Do While pos > 0
                strIn = Microsoft.VisualBasic.Left(strIn, pos - 1) & StrApice & Mid(strIn, pos + 1)
                ' Resuming at pos + 11 skips exactly the 11 inserted characters, so quotes inside
                ' StrApice are never matched again. For example, in O'Neil the quote at 2 is
                ' replaced and the next search starts at 13, the N.
                pos = InStr(pos + 11, strIn, "'")
            Loop
            ReplaceSQLApice = strIn
        Catch ex As Exception
            Dim tstrError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' On any exception the caller gets an empty string, not the partly rewritten input.
            Return ""
        End Try
    End Function

End Class
