' Builds the filter for a search list as a SQL condition string and checks the destination and
' parent-article codes typed by the user. Filtri starts each time from oCleHlma.strHlmaQuery and
' leaves its result in oCleHlma.strQuery. It cuts out the code, account and destination conditions
' according to the check boxes, then appends status and type IN lists. Toggling ckConto rebuilds
' that filter and reruns the search, so Filtri must finish before cmdRicerca_Click runs.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.IO.Directory
Imports System.Runtime.InteropServices

Partial Public Class FRMCSHLMA
    Inherits SytaVan.FRM__CHIL

#Region " Variables "

#End Region		'	Variables

    Public Overridable Sub ckConto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckConto.CheckedChanged
        Try

            ' Skips the form's own changes while it loads, so the search does not run before the
            ' form is set up.
            If bOnLoading Then Exit Sub

            Filtri()

            cmdRicerca_Click(Me, Nothing)

        Catch Err As Exception
            Dim strRSError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function Filtri() As Boolean
        Try

            Dim k As Integer, l As Integer
            Dim cE As String, cR As String, cDecod As String

            ' Starting again from strHlmaQuery on every call means an unchecked box removes its
            ' condition, and checking it again brings the condition back.
            oCleHlma.strQuery = ""
            oCleHlma.strQuery = oCleHlma.strHlmaQuery


            If Not ckCodart.Checked Then
                ' Only the first match is removed. k is the next "AND" after the match, which
                ' marks where this condition ends.
                l = InStr(1, oCleHlma.strQuery, "codart =")
                If Not l = 0 Then
                    k = InStr(l + 1, oCleHlma.strQuery, "AND")
                    If Not k = 0 Then
                        cR = Mid(oCleHlma.strQuery, 1, k - 1)
                        ' If there is no "AND" before k, the condition is the first one. For
                        ' "codart = 'X' AND conto = 5", l=1 and k=14, so Mid from 18 leaves "conto
                        ' = 5".
                        If InStr(1, cR, "AND") = 0 Then
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, k + 4)
                        Else
                            ' Otherwise this keeps the first l-8 characters and joins them to the
                            ' text from the next "AND" onward, which drops the matched condition.
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8) + Mid(oCleHlma.strQuery, k)
                        End If
                    Else
                        ' When the condition is last, a query with no "AND" held only this
                        ' condition, so it becomes the always-true "1 = 1". Otherwise the text is
                        ' cut off l-8 characters in.
                        If InStr(1, oCleHlma.strQuery, "AND") = 0 Then
                            oCleHlma.strQuery = "1 = 1"
                        Else
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8)
                        End If
                    End If
                Else
                    oCleHlma.strQuery = oCleHlma.strQuery
                End If
            End If

            If Not ckConto.Checked Then
                ' Same removal as for the code, applied to the "conto =" condition when ckConto is
                ' unchecked.
                l = InStr(1, oCleHlma.strQuery, "conto =")
                If Not l = 0 Then
                    k = InStr(l + 1, oCleHlma.strQuery, "AND")
                    If Not k = 0 Then
                        cR = Mid(oCleHlma.strQuery, 1, k - 1)
                        If InStr(1, cR, "AND") = 0 Then
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, k + 4)
                        Else
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8) + Mid(oCleHlma.strQuery, k)
                        End If
                    Else
                        If InStr(1, oCleHlma.strQuery, "AND") = 0 Then
                            oCleHlma.strQuery = "1 = 1"
                        Else
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8)
                        End If
                    End If
                Else
                    oCleHlma.strQuery = oCleHlma.strQuery
                End If
            End If

            ' Unlike the two blocks above, this one strips the "coddest =" condition only when
            ' both the account and destination boxes are enabled and checked.
            If ckConto.Enabled And ckConto.Checked And _
                ckCoddest.Enabled And ckCoddest.Checked Then
                l = InStr(1, oCleHlma.strQuery, "coddest =")
                If Not l = 0 Then
                    k = InStr(l + 1, oCleHlma.strQuery, "AND")
                    If Not k = 0 Then
                        cR = Mid(oCleHlma.strQuery, 1, k - 1)
                        If InStr(1, cR, "AND") = 0 Then
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, k + 4)
                        Else
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8) + Mid(oCleHlma.strQuery, k)
                        End If
                    Else
                        If InStr(1, oCleHlma.strQuery, "AND") = 0 Then
                            oCleHlma.strQuery = "1 = 1"
                        Else
                            oCleHlma.strQuery = Mid(oCleHlma.strQuery, 1, l - 8)
                        End If
                    End If
                Else
                    oCleHlma.strQuery = oCleHlma.strQuery
                End If
            End If


            cE = ""
            cDecod = ""
            ' Each checked status box adds its quoted code followed by a comma. With "in use" and
            ' "lost" checked, cDecod is " ' ', 'B',", and the last comma is trimmed before
            ' wrapping.
            If ckInuso.Checked Then
                cDecod = cDecod & " ' ',"
            End If
            If ckDisinstallata.Checked Then
                cDecod = cDecod & " 'A',"
            End If
            If ckPersa.Checked Then
                cDecod = cDecod & " 'B',"
            End If
            If ckUsoNoServizi.Checked Then
                cDecod = cDecod & " 'C',"
            End If
            If ckAltro.Checked Then
                cDecod = cDecod & " 'D',"
            End If
            If Not cDecod = "" Then
                ' No IN clause is added when no status box is checked, so status is then not
                ' filtered at all.
                cE = cE + " AND rl_status IN ("
                cDecod = Strings.Left(cDecod, Len(cDecod) - 1)
                cE = cE & cDecod
                cE = cE & ")"
            End If

            cDecod = ""
            ' The type condition is appended only when a type box is checked, like the status one.
            If ckPrincipale.Checked Then
                cDecod = cDecod & " 'P',"
            End If
            If ckAccessorio.Checked Then
                cDecod = cDecod & " 'A',"
            End If
            If Not cDecod.Trim.Length = 0 Then
                cDecod = Strings.Left(cDecod, Len(cDecod) - 1)
                cE = cE + " AND rl_tipomatr IN ("
                cE = cE & cDecod
                cE = cE & ")"
            End If
            ' The IN clauses start with " AND", so they assume strQuery already holds at least one
            ' condition, such as "1 = 1".
            oCleHlma.strQuery = oCleHlma.strQuery & cE

        Catch Err As Exception
            Dim strRSError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub edCoddest_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCoddest.Validated
        Dim strDescrizione As String = ""
        Dim strErrore As String
        Dim xTable As DataTable

        Try

            ' "0" stands for no destination, so its description label is cleared before the
            ' lookup.
            If edCoddest.Text = "0" Then
                lbXx_coddest.Text = ""
            End If

            ' The destination lookup is limited to the account held in oCleHlma.lHlmaConto. If the
            ' lookup fails, the user sees an error and the field is reset to "0". If it succeeds,
            ' strDescrizione fills the label.
            If Not oMenu.ValCodiceDb(edCoddest.Text, DittaCorrente, "DESTDIV", "N", strDescrizione, xTable, NTSCStr(oCleHlma.lHlmaConto), "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129439611086911841, "Destinazione inesistente"))
                edCoddest.Text = "0"
            Else
                lbXx_coddest.Text = strDescrizione
            End If

        Catch Err As Exception
            strErrore = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as the destination check, but for the parent article. Here the empty
    ''' value means no article, and the lookup runs against the "ARTICO" table.
    ''' </summary>
    Public Overridable Sub edPadre_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPadre.Validated
        Dim strDescrizione As String = ""
        Dim strErrore As String
        Dim xTable As DataTable

        Try

            If edPadre.Text = "" Then
                lbXx_padre.Text = ""
            End If

            ' A code that is not found brings up an error and clears the field.
            If Not oMenu.ValCodiceDb(edPadre.Text, DittaCorrente, "ARTICO", "S", strDescrizione, xTable, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129439612910009865, "Articolo padre inesistente"))
                edPadre.Text = ""
            Else
                lbXx_padre.Text = strDescrizione
            End If

        Catch Err As Exception
            strErrore = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
