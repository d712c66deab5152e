' Checks whether an order already appears among the evasion rows, and writes one order line into
' the document body. ScriviRigaOrd_SalvaRiga always works on the final row of dttECTC and dttCorp,
' so the caller must have appended the target rows there beforehand. It fills the per-size
' quantities of the evasion row and then saves the body row. If a hook or a save fails, that body
' row is deleted so no half-written line remains.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLDOCUMENTO
Imports System.Windows.Forms

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Proprietà"
    ' Variabili di Classe 

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Matches the five order key fields of the document row (company, type, year, series, number)
    ''' with a DataTable filter, and any match counts as already evaded. After a handled exception,
    ''' execution falls through to the end and the function returns False.
    ''' </summary>
    Public Overridable Function OrdineGiaEvaso(ByRef dtrTd As DataRow, ByRef dttEC As DataTable) As Boolean
        Try

            If dttEC.Select("codditt =" & CStrSQL(dtrTd("codditt")) & " AND ec_ortipo=" & CStrSQL(dtrTd("td_tipork")) & " AND ec_oranno =" & NTSCInt(dtrTd("td_anno")) & " AND ec_orserie =" & CStrSQL(dtrTd("td_serie")) & " AND ec_ornum =" & NTSCInt(dtrTd("td_numord"))).Length > 0 Then
                Return True
            End If
            Return False

        Catch Err As Exception
            GestErr(Err, Me, "")
        End Try
    End Function

    Public Overridable Function ScriviRigaOrd_SalvaRiga(ByVal strTipo As String, ByVal bDocumentoU As Boolean, ByVal dtrMovord As DataRow, ByRef dttCorp As DataTable, ByRef dtrMovordTc() As DataRow, ByRef bAddedTc As Boolean, ByVal bTuttoIlResiduo As Boolean, ByRef dtrSelord As DataRow) As Boolean

        Dim r As Integer
        Dim dblQuant As Decimal

        Dim dblQuantApp As Decimal
        Try
            ' The size breakdown is filled only when bDocumentoU is False and the order has size
            ' rows to read from.
            If bModTCO And bDocumentoU = False Then
                If dtrMovordTc.Length > 0 Then

                    bAddedTc = True

                    '12/09/2018 Al posto della colonna 'dtrAgg' passo la rispettiva riga di 'dttECTC' che è già presente
                    Dim dtrAgg As DataRow
                    dtrAgg = dttECTC.Rows(dttECTC.Rows.Count - 1)

                    ' Columns are suffixed 01 to 24, one per size slot, using the two-digit
                    ' format.
                    For r = 1 To 24
                        If Not dtrSelord Is Nothing And strTipo <> "T" Then
                            dtrAgg("ec_quant" & r.ToString("00")) = dtrSelord("tt_quadaeva" & r.ToString("00"))
                            dblQuantApp = NTSCDec(dtrSelord("tt_quadaeva" & r.ToString("00")))

                            ' When this flag is 1, the selected quantity is capped at mo_quant
                            ' minus mo_quaeva minus mo_quapre, floored at zero. For example, 10, 4
                            ' and 3 give 3, so a selection of 5 is lowered to 3.
                            If Me.lConsentiEvasSuperioreTC = 1 Then
                                dblQuant = NTSCDec(dtrMovordTc(0)("mo_quant" & r.ToString("00"))) - NTSCDec(dtrMovordTc(0)("mo_quaeva" & r.ToString("00"))) - NTSCDec(dtrMovordTc(0)("mo_quapre" & r.ToString("00")))
                                If dblQuant < 0 Then
                                    dblQuant = 0
                                End If

                                'Il controllo viene eseguito solamente se il documento non è un ordine padre e se la quant a evaderei è superiore a quella in riga ordine
                                If dblQuantApp > dblQuant Then
                                    dblQuantApp = dblQuant
                                End If
                            End If

                            dtrAgg("ec_qtadis" & r.ToString("00")) = dblQuantApp
                            dtrAgg("ec_npqtadis" & r.ToString("00")) = 0
                            dtrAgg("ec_nprquae" & r.ToString("00")) = 0
                            dtrAgg("ec_inarqtadis" & r.ToString("00")) = 0
                            dtrAgg("ec_inarquae" & r.ToString("00")) = 0
                        Else
                            ' Without a selection row, or for type T, the whole residual is
                            ' proposed. With 10, 4 and 3, ec_quant becomes 3, while ec_qtadis,
                            ' which subtracts only mo_quaeva, becomes 6.
                            dtrAgg("ec_quant" & r.ToString("00")) = ArrDbl(NTSCDec(dtrMovordTc(0)("mo_quant" & r.ToString("00"))) - NTSCDec(dtrMovordTc(0)("mo_quaeva" & r.ToString("00"))) - NTSCDec(dtrMovordTc(0)("mo_quapre" & r.ToString("00"))), 3)
                            dtrAgg("ec_qtadis" & r.ToString("00")) = NTSCDec(dtrMovordTc(0)("mo_quant" & r.ToString("00"))) - NTSCDec(dtrMovordTc(0)("mo_quaeva" & r.ToString("00")))
                            dtrAgg("ec_npqtadis" & r.ToString("00")) = 0
                            dtrAgg("ec_nprquae" & r.ToString("00")) = 0
                            dtrAgg("ec_inarqtadis" & r.ToString("00")) = 0
                            dtrAgg("ec_inarquae" & r.ToString("00")) = 0
                        End If
                    Next
                End If
            End If

            If dttCorp.Rows.Count > 0 Then
                Dim dtrAgg As DataRow = dttCorp.Rows(dttCorp.Rows.Count - 1)

                ' A False result from the customization hook removes the new body row, unless it
                ' is already deleted, and stops before any save.
                If Me.ScriviRigaOrd_Pers(dttCorp.Rows(dttCorp.Rows.Count - 1), dtrMovord) = False Then
                    If dttCorp.Rows.Count > 0 Then
                        If dtrAgg.RowState <> DataRowState.Deleted Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete()
                    End If
                    Return False
                End If


                ' bDocumentoU picks which save routine handles the row. Both receive the index of
                ' the last body row, and a failure removes that row and returns False.
                If bDocumentoU Then
                    If Me.CorpoImpRecordSalva(dttCorp.Rows.Count - 1, False, Nothing) = False Then
                        If dttCorp.Rows.Count > 0 Then
                            If dtrAgg.RowState <> DataRowState.Deleted And dtrAgg.RowState <> DataRowState.Detached Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete()
                        End If
                        Return False
                    End If
                Else
                    If Me.RecordSalva(dttCorp.Rows.Count - 1, False, Nothing) = False Then
                        If dttCorp.Rows.Count > 0 Then
                            If dtrAgg.RowState <> DataRowState.Deleted Then dttCorp.Rows(dttCorp.Rows.Count - 1).Delete()
                        End If
                        Return False
                    End If
                End If

            End If
            ' An empty body table is not an error: nothing is saved and True is returned.
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

#End Region 'Metodi

End Class
