' Two form event handlers. When the current row's matching pz_tipo column is 8, the first rewrites
' a digits-only entry typed into the value box into a date string using the current culture's date
' separator, and writes it back to the control. The second opens the ZOOMPARSTAG lookup, seeded
' with oCleSpar's code list, and copies the chosen value into cbParstag. Both send any exception
' to GestError.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CLN
Imports SytaVan.CLE__SPAR
Imports SytaVan.CLE__STAT
Imports SytaVan.CLE__BANC
Imports SytaVan.CLE__IVA
Imports SytaVan.CLE__PDC
Imports SytaVan.NTSCalc
Imports SytaVan.CLE__PATB

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL


#Region " Dichiarazioni "

#End Region

#Region " Controlli "

    Public Overridable Sub Valori_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles edPz_Val1.Validating
        Dim chiave, data As String
        Dim corr As Integer
        Dim pos As String
        data = ""
        Try
            chiave = CType(sender, NTSTextBoxStr).Name
            data = CType(sender, DevExpress.XtraEditors.TextEdit).Text
            pos = CStr(Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator)
            ' The number is read from the control name: two trailing digits if both are numeric (a
            ' name ending "12" gives 12), otherwise only the last character ("edPz_Val1" gives 1).
            If IsNumeric(chiave.Substring(chiave.Length - 2)) Then
                corr = CLN__STD.NTSCInt(chiave.Substring(chiave.Length - 2))
            Else
                corr = CLN__STD.NTSCInt(chiave.Substring(chiave.Length - 1))
            End If
            If CLN__STD.NTSCInt(CType(dcSpar.Current, DataRowView).Row("pz_tipo" & corr.ToString)) = 8 Then
                ' Four digits are treated as day and month, and the current year is appended,
                ' giving eight characters for the next step.
                If data.Length = 4 And IsNumeric(data) Then data = data & CStr(Date.Now.Year)
                If data.Length = 8 Then
                    If data.IndexOf(pos) < 0 Then
                        ' Eight characters are split 2/2/4, so the result is ten characters long
                        ' and skips the six-character branch below.
                        data = data.Substring(0, 2) & pos & data.Substring(2, 2) & pos & data.Substring(4, 4)
                        CType(sender, NTSTextBox).NTSTextDB = data
                    End If
                End If

                ' Six characters without a separator are split 2/2/2, keeping a two-digit year.
                If data.Length = 6 And data.IndexOf(pos) < 0 Then
                    data = data.Substring(0, 2) & CStr(Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator) & data.Substring(2, 2) & CStr(Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator) & data.Substring(4, 2)
                    CType(sender, NTSTextBox).NTSTextDB = data
                End If
            End If

        Catch ex As Exception
            Dim strSegnalazione As String
            strSegnalazione = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdZoomStampe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomStampe.Click

        Dim oClePatb As New CLE__PATB
        Try
            ' The code list travels to the lookup inside the CLE__PATB object.
            oClePatb.strCodPdc = oCleSpar.strElencoCodici
            SytaVan.NTSZOOM.ZoomStrIn("ZOOMPARSTAG", Me.DittaCorrente, oClePatb)
            ' An empty result means nothing was picked, so the current selection is kept.
            If SytaVan.NTSZOOM.strIn <> "" Then
                cbParstag.SelectedValue = SytaVan.NTSZOOM.strIn
            End If
        Catch ex As Exception
            Dim strSegnalazione As String
            strSegnalazione = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


#End Region
End Class
