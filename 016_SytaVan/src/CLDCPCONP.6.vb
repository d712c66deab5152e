' Converts a quantity given in some unit of measure into the article's primary unit. Unit data
' come from the article's row in artico when a code is given, or else from the optional
' parameters. The requested unit is then matched against the primary, packaging, second and fourth
' units, in that order, to pick the conversion. Results are returned through dQtaUMP, bDaMisure
' and strError; the Boolean return reports only success or a handled failure, while unexpected
' errors are thrown.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STR
Imports SytaVan.CLE__APP
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    '= Funzione: effettua le conversioni delle quantità.
    Public Overridable Function ConvQuantUMP(ByVal ocldComm As CLDLBMENU, ByVal strDitta As String, ByVal strCodart As String, ByVal strUM As String, ByVal dQtaUM As Decimal, _
                                             ByVal dMis1 As Decimal, ByVal dMis2 As Decimal, ByVal dMis3 As Decimal, ByRef dQtaUMP As Decimal, ByRef bDaMisure As Boolean, _
                                             ByRef strError As String, Optional ByVal nRound As Integer = -1, Optional ByVal strUnmis As String = ".", Optional ByVal strConfez2 As String = ".", _
                                             Optional ByVal dQtacon2 As Decimal = -1, Optional ByVal strUnmis2 As String = ".", Optional ByVal dConver As Decimal = -1, _
                                             Optional ByVal strFormula As String = ".", Optional ByVal strUnmis4 As String = ".", Optional dbConn As System.Data.Common.DbConnection = Nothing) As Boolean
        Dim rsDescr As DataSet
        Dim strSQLReader As String = ""
        ConvQuantUMP = False

        Try
            strError = ""
            ' Outputs are reset first, so every early False return leaves a zero quantity and a
            ' cleared flag.
            dQtaUMP = 0
            ' Uppercased before the check, so lowercase "d" or "m" also passes the quantity
            ' through unchanged.
            strCodart = strCodart.ToUpper
            bDaMisure = False

            '...se il codice articolo è 'D' o 'M'
            If strCodart = "D" _
                Or strCodart = "M" Then
                dQtaUMP = dQtaUM        'nessuna conversione
                Return True
            End If

            ' Without an article code, every optional parameter must be supplied; "." and -1 are
            ' their "not passed" markers.
            If strCodart = "" _
                And (strUnmis = "." _
                         Or strConfez2 = "." _
                         Or dQtacon2 = -1 _
                         Or strUnmis2 = "." _
                         Or dConver = -1 _
                         Or strFormula = "." _
                         Or strUnmis4 = ".") Then
                strError = oApp.Tr(Me, 127792184730781250, "Funzione ConvQuantUMP: se non è passato il Codice dell'articolo sono obbligatori tutti i parametri opzionali.")
                Return False
            End If

            ' -1 means the application's default number of quantity decimals is used.
            If nRound = -1 Then
                nRound = oApp.NDecQta
            End If
            If strConfez2 = "." Then
                strConfez2 = ""
            End If
            If strUnmis2 = "." Then
                strUnmis2 = ""
            End If
            If strFormula = "." Then
                strFormula = ""
            End If
            If strUnmis4 = "." Then
                strUnmis4 = ""
            End If
            If dQtacon2 = -1 Then
                dQtacon2 = 0
            End If
            If dConver = -1 Then
                dConver = 0
            End If

            '...se strcodart <>"" ricerco le caratteristiche
            If strCodart <> "" Then
                '...Leggo il record dell'articolo
                strSQLReader = "SELECT ar_unmis, ar_confez2, ar_qtacon2, ar_unmis2, ar_conver, ar_formula, ar_um4 FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)
                rsDescr = OpenRecordset(strSQLReader, DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)
                ' A missing article is a handled failure with a message, not an exception; only
                ' the first row is read.
                If rsDescr.Tables("ARTICO").Rows.Count = 0 Then
                    strError = oApp.Tr(Me, 127792185334531250, "Funzione ConvQuantUMP: Articolo '|" & strCodart & "|' inesistente.")
                    Return False
                End If

                strUnmis = rsDescr.Tables("ARTICO").Rows(0).Item("ar_unmis").ToString
                strConfez2 = rsDescr.Tables("ARTICO").Rows(0).Item("ar_confez2").ToString
                dQtacon2 = NTSCDec(rsDescr.Tables("ARTICO").Rows(0).Item("ar_qtacon2"))
                strUnmis2 = rsDescr.Tables("ARTICO").Rows(0).Item("ar_unmis2").ToString
                dConver = NTSCDec(rsDescr.Tables("ARTICO").Rows(0).Item("ar_conver"))
                strFormula = rsDescr.Tables("ARTICO").Rows(0).Item("ar_formula").ToString
                strUnmis4 = rsDescr.Tables("ARTICO").Rows(0).Item("ar_um4").ToString

                ' The dataset is released once the seven unit fields have been copied into the
                ' local parameters.
                rsDescr.Tables.Clear()
                rsDescr.Dispose()

            End If

            ' All units are uppercased so matching ignores case; the formula is trimmed so a blank
            ' formula counts as none.
            strUM = strUM.ToUpper
            strFormula = strFormula.Trim
            strUnmis = strUnmis.ToUpper
            strConfez2 = strConfez2.ToUpper
            strUnmis2 = strUnmis2.ToUpper
            strUnmis4 = strUnmis4.ToUpper

            ' Cases are tested in order and the first match wins, so if the second and fourth
            ' units are both "KG", a KG quantity is always divided by dConver and the formula is
            ' never used.
            Select Case strUM
                Case strUnmis
                    dQtaUMP = dQtaUM

                Case strConfez2
                    ' Packaging unit: the quantity is multiplied by the quantity per package, e.g.
                    ' 3 packages of 12 give 36, then passed through ArrDbl with nRound.
                    dQtaUMP = ArrDbl(dQtaUM * dQtacon2, nRound)

                Case strUnmis2
                    ' The zero check comes before the division, because dividing a Decimal by zero
                    ' would throw.
                    If dConver = 0 Then
                        strError = oApp.Tr(Me, 127792185379531250, "Articolo '|" & strCodart & "|': quantità per confezione e Conversione unità di misura devono essere diversi da 0.")
                        Return False
                    End If

                    ' Second unit: the quantity is divided by the conversion factor, e.g. 10 with
                    ' dConver 2.5 gives 4.
                    dQtaUMP = ArrDbl(dQtaUM / dConver, nRound)

                Case strUnmis4
                    If strFormula <> "" Then
                        ' The formula receives the three measures, the quantity and the conversion
                        ' factor, and bDaMisure tells the caller the result came from measures.
                        dQtaUMP = ArrDbl(ocldComm.FormulaVal(strFormula, dMis1, dMis2, dMis3, dQtaUM, dConver), nRound)
                        bDaMisure = True
                    Else
                        dQtaUMP = dQtaUM    'nessuna conversione
                    End If

                Case Else
                    ' A unit that matches none of the article's units is rejected with a message.
                    strError = oApp.Tr(Me, 127792185421718750, "Articolo '|" & strCodart & "|': l'unità di misura |" & strUM & "| non consentita.")
                    Return False

            End Select

            Return True

        Catch ex As Exception
            ' Any exception is wrapped in NTSException carrying the article code and formula as
            ' context, so callers see a throw rather than a False return.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strCodart & " - " & strFormula, oApp.InfoError, "", False))

        End Try

    End Function

End Class
