' Fills the temporary table TTSTAF with one fixed-width text line per row returned by
' SelezionaDati, tagged with company strDitta and instance lIITTstaf. Each line is built field by
' field from the definitions in dttParstca, whose rows are matched by position to the columns of
' the selected data, and each field is padded, truncated or number-formatted to its pfc_size.
' Besides the Boolean result, the caller gets strSomma, strTemp and bEsistonoTotaliDcst back
' through ByRef parameters. When bAggzzdcst is set, Svuotazzdcst runs before any line is written.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLD__SPAF
	Inherits CLD__BASE


    ''' <summary>
    ''' Returns False only when SelezionaDati fails, and True after every selected row has been
    ''' inserted. Any exception is rethrown wrapped rather than turned into False.
    ''' </summary>
    Public Overridable Function RiempiTmpTable _
                    (ByVal strDitta As String, _
                     ByRef dtrParstaf As DataRow, _
                     ByRef dttParstca As DataTable, _
                     ByRef dtrFiltri As DataRow, _
                     ByRef dtrFiltriX As DataRow, _
                     ByRef strIntestazioneCampi As String, _
                     ByRef bGestAnaext As Boolean, _
                     ByRef strData As String, _
                     ByRef lIITTstaf As Integer, _
                     ByRef lIITTArtpro As Integer, _
                     ByRef lIITTArtprox As Integer, _
                     ByRef bAggzzdcst As Boolean, _
                     ByRef nDecSuPrzUn As Integer, _
                     ByRef strSomma As String, _
                     ByRef strTemp As String, _
                     ByRef bEsistonoTotaliDcst As Boolean) As Boolean

        Dim bEsito As Boolean

        Dim nRow As Integer
        Dim nCol As Integer

        Dim strSQL As String = ""
        Dim Riga As String = ""
        Dim Riga1 As String = ""
        ' Three-decimal quantity format, used only for the field artprox.apx_qtalif.
        Dim strQta As String = "#,##0.000"

        Dim nSt As Integer = 1

        bEsito = False

        Dim valore As Object = Nothing
        Dim dtt As New DataTable

        Try
            ' The outputs are reset first, so an early failure leaves strSomma empty and the
            ' totals flag False.
            strSomma = ""
            bEsistonoTotaliDcst = False
            ' dtt is read afterwards as the source rows. strSQL is also passed in, and what it
            ' holds on return may be copied into strTemp.
            bEsito = SelezionaDati(strDitta, _
                                   dtrParstaf, dttParstca, dtrFiltri, dtrFiltriX, strIntestazioneCampi, bGestAnaext, strData, lIITTArtpro, lIITTArtprox, strSomma, strSQL, dtt)

            If bEsito = False Then Return False

            strTemp = ""
            ' This test must run before the loop, because the loop overwrites strSQL with each
            ' INSERT. Both conditions are always evaluated, since And does not short-circuit.
            If NTSCStr(dtrParstaf("pf_statot")) = "S" And CStr(strSomma) <> "" Then
                strTemp = strSQL
            End If

            If bAggzzdcst Then
                Svuotazzdcst(strDitta)
            End If

            ' tt_riga is 1-based, so data row 0 is stored as riga 1.
            For nRow = 0 To dtt.Rows.Count - 1

                '---------------parte iniziale di tutte le query di stampa
                strSQL = "INSERT INTO TTSTAF (codditt, instid, tt_riga, tt_desstampa) VALUES (" & CStrSQL(strDitta) & ", " & _
                         lIITTstaf & ", " & _
                         nRow + 1 & ", "
                Riga = ""

                ' Query code 3 prefixes the line with an_conto, zero-filled to 9 characters plus a
                ' space. For example "1234" becomes "000001234 ". A longer value keeps only its
                ' rightmost 9 characters.
                If NTSCInt(dtrParstaf("pf_codquery")) = 3 Then 'Giacenze
                    Riga = _
                    Riga & _
                    Right("".PadLeft(9, "0"c) & NTSCStr(dtt.Rows(nRow).Item("an_conto")), 9) & " "
                End If

                ' nCol indexes both the field definitions and the dtt columns, so the selection
                ' must return its columns in definition order. Every field, whatever its kind, is
                ' followed by one separating space.
                For nCol = 0 To dttParstca.Rows.Count - 1
                    With dttParstca.Rows(nCol)
                        ' Fields whose name starts with "#" read no data; a marker of the field's
                        ' size from MarcatoreCampoSomma takes their place, and the totals flag is
                        ' raised.
                        If Mid(NTSCStr(.Item("pfc_nomcampo")), 1, 1) = "#" Then   'Vado a capo con questi
                            bEsistonoTotaliDcst = True
                            Riga = Riga & _
                                    MarcatoreCampoSomma(NTSCStr(.Item("pfc_nomcampo")), _
                                                        NTSCInt(.Item("pfc_size"))) & " "
                        Else
                            Select Case NTSCInt(.Item("pfc_tipcampo"))
                                ' Field types 8, 10 and 12 are left-aligned text cut or padded to
                                ' pfc_size. With size 5, "ABCDEFG" gives "ABCDE" and "AB" gives
                                ' "AB" plus three spaces. A null value gives blanks.
                                Case 8, 10, 12
                                    'qui formatto le stringhe
                                    If dtt.Rows(nRow).Item(nCol).Equals(DBNull.Value) Then
                                        Riga = Riga & _
                                               "".PadLeft(NTSCInt(.Item("pfc_size"))) & " "
                                    Else
                                        Riga = Riga & _
                                           Left(NTSCStr(dtt.Rows(nRow).Item(nCol)) & _
                                           "".PadLeft(NTSCInt(.Item("pfc_size"))), NTSCInt(.Item("pfc_size"))) & " "
                                    End If
                                Case Else
                                    ' The value is chosen in this order: a FASE column as it is,
                                    ' then anything that reads as a date, then any nonzero number.
                                    ' Zero, null and other text all become a single space, so zero
                                    ' amounts print as blanks.
                                    If dtt.Columns(nCol).ColumnName.ToUpper = "FASE" Then
                                        valore = dtt.Rows(nRow).Item(nCol)
                                    Else
                                        If IsDate(NTSCStr(dtt.Rows(nRow).Item(nCol))) Then
                                            valore = dtt.Rows(nRow).Item(nCol)
                                        Else
                                            If NTSCDec(dtt.Rows(nRow).Item(nCol)) <> 0 Then
                                                'se è una data scritta in formato  numerico
                                                valore = dtt.Rows(nRow).Item(nCol)
                                            Else
                                                valore = " "
                                            End If
                                        End If
                                    End If

                                    With dttParstca.Rows(nCol)
                                        ' Without a format the value is right-aligned in pfc_size.
                                        ' For example 42 in size 6 gives four spaces then "42".
                                        ' Longer values keep their rightmost characters.
                                        If .Item("pfc_format").Equals(DBNull.Value) Then
                                            Riga = Riga & _
                                                   Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                              CStr(valore), NTSCInt(.Item("pfc_size"))) & " "
                                        Else
                                            ' The format "#,##0" still prints two decimals; with
                                            ' size 10, 1234.5 gives "  1,234.50". Format follows
                                            ' the current culture's separators.
                                            If NTSCStr(.Item("pfc_format")) = "#,##0" Then
                                                If IsNumeric(valore) Then
                                                    'le quantità sono strutturate su 2 decimali 
                                                    Riga = Riga & _
                                                           Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                   Format(CDec(valore), "#,##0.00"), NTSCInt(.Item("pfc_size"))) & " "
                                                Else
                                                    Riga = Riga & _
                                                            "".PadLeft(NTSCInt(.Item("pfc_size"))) & " "
                                                End If
                                            Else
                                                ' Under "#.##0" only apx_qtalif gets three decimals,
                                                ' while every other field gets two.
                                                If NTSCStr(.Item("pfc_format")) = "#.##0" Then
                                                    If IsNumeric(valore) Then
                                                        If NTSCStr(.Item("pfc_nomcampo")).ToLower = "artprox.apx_qtalif" Then
                                                            'qui devo mettere 3 decimali
                                                            Riga = Riga & _
                                                                   Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                       Format(CDec(valore), strQta), NTSCInt(.Item("pfc_size"))) & " "
                                                        Else
                                                            Riga = Riga & _
                                                                   Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                       Format(CDec(valore), "#,##0.00"), NTSCInt(.Item("pfc_size"))) & " "
                                                        End If

                                                    Else
                                                        Riga = Riga & _
                                                                "".PadLeft(NTSCInt(.Item("pfc_size"))) & " "
                                                    End If
                                                Else
                                                    'listini.lc_prezzo
                                                    If NTSCStr(.Item("pfc_nomcampo")).ToLower = "listini.lc_prezzo" Then
                                                        If IsNumeric(valore) Then
                                                            Select Case nDecSuPrzUn
                                                                Case 2
                                                                    Riga = Riga & _
                                                                           Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                                  Format(CDec(valore), "#,##0.00"), NTSCInt(.Item("pfc_size"))) & " "
                                                                Case 3
                                                                    Riga = Riga & _
                                                                           Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                                  Format(CDec(valore), "#,##0.000"), NTSCInt(.Item("pfc_size"))) & " "
                                                                Case 4
                                                                    Riga = Riga & _
                                                                           Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                                  Format(CDec(valore), "#,##0.0000"), NTSCInt(.Item("pfc_size"))) & " "
                                                                Case Else
                                                                    Riga = Riga & _
                                                                           Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                                  Format(CDec(valore), NTSCStr(.Item("pfc_format"))), NTSCInt(.Item("pfc_size"))) & " "
                                                            End Select
                                                        Else
                                                            Riga = Riga & _
                                                                   "".PadLeft(NTSCInt(.Item("pfc_size"))) & " "
                                                        End If
                                                    Else
                                                        ' Any other format string is passed straight to
                                                        ' Format; non-numeric values give a blank field.
                                                        If IsNumeric(valore) Then
                                                            Riga = Riga & _
                                                                   Right("".PadLeft(NTSCInt(.Item("pfc_size"))) & _
                                                                           Format(CDec(valore), NTSCStr(.Item("pfc_format"))), NTSCInt(.Item("pfc_size"))) & " "
                                                        Else
                                                            Riga = Riga & _
                                                                   "".PadLeft(NTSCInt(.Item("pfc_size"))) & " "
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End With
                            End Select
                        End If
                    End With
                Next nCol

                ' Riga always ends with a separator space. A line longer than 256 characters is
                ' cut to 256, and the next step drops the last character, so at most 255
                ' characters are stored. A 300-character line thus stores 255, and a short line
                ' only loses its trailing space.
                If Riga.Length - 1 > 255 Then
                    Riga = Mid(Riga, 1, 256)
                End If

                ' CStrSQL quotes the text for SQL, and each row is inserted separately against the
                ' DBAZI connection.
                strSQL = strSQL & CStrSQL(Mid(Riga, 1, Riga.Length - 1)) & ")"
                Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Next nRow
            Return True

        Catch ex As Exception
            ' GestError builds the error details, and the NTSException carries them back to the
            ' caller.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' This cleanup also runs on the early Return False, so the data table is always
            ' released.
            dtt.Clear()
            dtt.Dispose()
        End Try
    End Function

End Class
