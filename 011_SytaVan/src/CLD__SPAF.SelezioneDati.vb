Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLD__SPAF
	Inherits CLD__BASE

    ''' <summary>
    ''' Reads the records of the print format: one column for each row of dttParstca, in their
    ''' order (a "#" field is a total, read later, and gets a placeholder 0), from the tables of
    ''' the predefined query (GetQueryPredefinita) with the filters of dtrFiltri/dtrFiltriX
    ''' (AggiungiFiltri). Account queries (1, 2, 3) add anagra.an_conto after the format's columns.
    ''' Gives back the query in strSQL, the rows in dtt, the names of the "#" fields in strSomma
    ''' ("|" separated) and the heading line in strIntestazioneCampi. False when the query code
    ''' is unknown or the filters cannot be applied.
    ''' </summary>
    Public Overridable Function SelezionaDati(ByVal strDitta As String, _
                                              ByRef dtrParstaf As DataRow, _
                                              ByRef dttParstca As DataTable, _
                                              ByRef dtrFiltri As DataRow, _
                                              ByRef dtrFiltriX As DataRow, _
                                              ByRef strIntestazioneCampi As String, _
                                              ByRef bGestAnaext As Boolean, _
                                              ByRef strData As String, _
                                              ByRef lIITTArtpro As Integer, _
                                              ByRef lIITTArtprox As Integer, _
                                              ByRef strSomma As String, _
                                              ByRef strSQL As String, _
                                              ByRef dtt As DataTable) As Boolean
        Dim strQuery As String = ""
        Dim strCampi As String = ""
        Dim strNome As String = ""
        Dim nSize As Integer = 0
        Dim nCol As Integer

        Try
            strSQL = ""
            strSomma = ""
            strIntestazioneCampi = ""

            If GetQueryPredefinita(dtrParstaf, dtrFiltri, bGestAnaext, strQuery) = False Then Return False

            If NTSCInt(dtrParstaf("pf_codquery")) = 3 Then
                strIntestazioneCampi = Left("CONTO" & "".PadLeft(9), 9) & " "
            End If

            For nCol = 0 To dttParstca.Rows.Count - 1
                With dttParstca.Rows(nCol)
                    strNome = NTSCStr(.Item("pfc_nomcampo")).Trim
                    nSize = NTSCInt(.Item("pfc_size"))
                    If strCampi <> "" Then strCampi &= ", "
                    If Mid(strNome, 1, 1) = "#" Then
                        strCampi &= "0 AS xx_somma" & nCol.ToString
                        strSomma &= IIf(strSomma = "", "", "|").ToString & strNome
                    Else
                        strCampi &= strNome
                    End If
                    ' Heading: the field name without table and "#", in the width of the column.
                    strNome = strNome.Replace("#", "")
                    If strNome.IndexOf("."c) >= 0 Then strNome = strNome.Substring(strNome.LastIndexOf("."c) + 1)
                    strIntestazioneCampi &= Left(strNome.ToUpper & "".PadLeft(nSize), nSize) & " "
                End With
            Next
            If strCampi = "" Then Return False

            Select Case NTSCInt(dtrParstaf("pf_codquery"))
                Case 1, 2, 3
                    strCampi &= ", anagra.an_conto"
            End Select

            If strIntestazioneCampi.Length - 1 > 255 Then strIntestazioneCampi = Mid(strIntestazioneCampi, 1, 256)
            If strIntestazioneCampi.Length > 0 Then strIntestazioneCampi = Mid(strIntestazioneCampi, 1, strIntestazioneCampi.Length - 1)

            strSQL = "SELECT " & strCampi & " FROM " & strQuery & " WHERE"
            If AggiungiFiltri(strDitta, dtrFiltri, dtrFiltriX, strSQL, strData, lIITTArtpro, lIITTArtprox) = False Then Return False

            dtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Empties the totals of company strDitta (zzdcst) before a print writes them again.
    ''' </summary>
    Public Overridable Function Svuotazzdcst(ByVal strDitta As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "DELETE FROM zzdcst WHERE codditt = @p0"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Adds to strSQL the filters on the additional customer data (anaext) held in dtrFiltriX:
    ''' each of its columns from the third on (the first two are the key of the format) that holds
    ''' a value keeps only the accounts whose anaext column of the same name (prefix ax_) has that
    ''' value. Nothing is added without dtrFiltriX.
    ''' </summary>
    Public Overridable Sub AggiungiFiltriEstensioni(ByRef dtrFiltri As DataRow, ByRef dtrFiltriX As DataRow, ByRef strSQL As String)
        Dim nI As Integer
        Dim strCol As String = ""

        If dtrFiltriX Is Nothing Then Exit Sub

        For nI = 2 To dtrFiltriX.Table.Columns.Count - 1
            If NTSCStr(dtrFiltriX(nI)).Trim = "" Then Continue For
            strCol = dtrFiltriX.Table.Columns(nI).ColumnName.ToLower
            If Not strCol.StartsWith("ax_") Then strCol = "ax_" & strCol.Substring(strCol.IndexOf("_"c) + 1)
            strSQL = strSQL & " AND anagra.an_conto IN (SELECT anaext.ax_conto FROM anaext WHERE anaext.codditt = anagra.codditt" & _
                              " AND anaext." & strCol & " = " & CStrSQL(NTSCStr(dtrFiltriX(nI)).Trim) & ")"
        Next
    End Sub

End Class
