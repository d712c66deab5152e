' Works out the goods total used as the base for spreading accessory expenses over the EC lines,
' then each line's proportional share of those expenses. The function starts from the header
' totals in the first row of dttET. It then either rebuilds the total from qualifying lines or
' subtracts lines with ec_acnum <> 0, and in both cases subtracts lines whose ec_stasino is 'O' or
' 'P'. The sub uses that base to give each line its share. Foreign-currency figures are handled
' only when et_valuta is nonzero, and rounding uses oCldBoll.TrovaNdec with 0 for the main
' currency.
Imports SytaVan.CLN__STD
Imports System.Math
Imports SytaVan.CLN_STR
Imports SytaVan.CLNUMLET
Imports System.Data.OleDb
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__CFG
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Sottrae dal Totale Merce l'eventuale totale degli acconti già pagati
    ''' </summary>
    ''' <param name="dTotmerce">Restituisce il Totale Merce</param>
    ''' <param name="dTotmercev">Restituisce il Totale Merce in Valuta</param>
    ''' <returns>False se si e' verificato un errore</returns>
    Public Overridable Function AggSpeaccRiga_DeterminaTotali_BaseRipartizione(ByRef dTotmerce As Decimal, ByRef dTotmercev As Decimal) As Boolean
        Dim dtbTmp As New DataTable
        Dim oGb As New CLEGROUPBY

        Dim dAcconti As Decimal = 0
        Dim dAccontiv As Decimal = 0

        Try
            With dttET.Rows(0)
                dTotmerce = NTSCDec(.Item("et_totmerce"))
                ' et_valuta is tested as a Boolean, so any nonzero value counts as true. When it
                ' is zero, dTotmercev keeps whatever value the caller passed in.
                If NTSCInt(.Item("et_valuta")) Then
                    dTotmercev = NTSCDec(.Item("et_totmercev"))
                End If
                ' For et_tipork "T" the header total is replaced by the sum of ec_valore over all
                ' EC lines, provided the grouping returns a row.
                If .Item("et_tipork").ToString = "T" Then
                    If Not oGb.NTSGroupBy(dttEC, dtbTmp, "Sum(ec_valore) AS Valore, Sum(ec_valorev) AS Valorev", "", "") Then Return False
                    If dtbTmp.Rows.Count > 0 Then
                        dTotmerce = NTSCDec(dtbTmp.Rows(0).Item("Valore"))
                        If NTSCInt(.Item("et_valuta")) Then
                            dTotmercev = NTSCDec(dtbTmp.Rows(0).Item("Valorev"))
                        End If
                    End If
                    ' Clearing lets the same temporary table be reused by the second grouping.
                    dtbTmp.Clear()
                End If

                ' In this branch the base is rebuilt from zero, which discards the header total
                ' and any type "T" sum. Only lines with a non-null, non-blank ec_codnomc that does
                ' not start with "S." (trimmed, case-insensitive) are counted. Lines with ec_acnum
                ' <> 0 are not subtracted here.
                If nIntraSpesePiedeNoServizi = -1 Then
                    dTotmerce = 0
                    dTotmercev = 0
                    For Each dtrEC As DataRow In dttEC.Rows
                        If Not dtrEC.Item("ec_codnomc").Equals(DBNull.Value) AndAlso NTSCStr(dtrEC.Item("ec_codnomc")).Trim <> "" AndAlso Not NTSCStr(dtrEC.Item("ec_codnomc")).Trim.ToUpper.StartsWith("S.") Then
                            dTotmerce += NTSCDec(dtrEC.Item("ec_valore"))
                            If NTSCInt(.Item("et_valuta")) Then
                                dTotmercev += NTSCDec(dtrEC.Item("ec_valorev"))
                            End If
                        End If
                    Next
                Else
                    ' Lines with ec_acnum <> 0 are summed and removed from the base. For example,
                    ' a goods total of 1000 with 200 on such lines gives 800.
                    If Not oGb.NTSGroupBy(dttEC, dtbTmp, " Sum(ec_valore) AS Acconti, Sum(ec_valorev) AS Accontiv", "ec_acnum <> 0", "") Then Return False
                    If dtbTmp.Rows.Count > 0 Then
                        dAcconti = NTSCDec(dtbTmp.Rows(0).Item("Acconti"))
                        If NTSCInt(.Item("et_valuta")) Then
                            dAccontiv = NTSCDec(dtbTmp.Rows(0).Item("Accontiv"))
                        End If
                    End If
                    dtbTmp.Clear()
                    dTotmerce = ArrDbl((dTotmerce - dAcconti), oCldBoll.TrovaNdec(0))
                    If NTSCInt(.Item("et_valuta")) Then
                        dTotmercev = ArrDbl((dTotmercev - dAccontiv), oCldBoll.TrovaNdec(NTSCInt(.Item("et_valuta"))))
                    End If
                End If

                Dim dSpeseNoServizi As Decimal
                ' The 'O' and 'P' lines are subtracted whichever branch ran above. Continuing the
                ' example, 800 minus 50 on such lines gives 750.
                dSpeseNoServizi = NTSCDec(dttEC.Compute("SUM(ec_valore)", "ec_stasino IN('O', 'P')"))

                dTotmerce = ArrDbl((dTotmerce - dSpeseNoServizi), oCldBoll.TrovaNdec(0))
                If NTSCInt(.Item("et_valuta")) Then
                    Dim dSpeseNoServiziv As Decimal
                    dSpeseNoServiziv = NTSCDec(dttEC.Compute("SUM(ec_valorev)", "ec_stasino IN('O', 'P')"))
                    dTotmercev = ArrDbl((dTotmercev - dSpeseNoServiziv), oCldBoll.TrovaNdec(NTSCInt(.Item("et_valuta"))))
                End If

            End With
            ' A failed grouping returns False early. After an exception the function falls through
            ' to VB's default Boolean value, which is False.
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dtbTmp.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Calcola le quote percentuali da attribuire al rigo EC
    ''' </summary>
    ''' <param name="dtrEC">Rigo EC attuale</param>
    ''' <param name="dSpeacc">Totale delle spese accessorie</param>
    ''' <param name="dSpeacc2">Totale delle spese accessorie 2</param>
    ''' <param name="dSpeaccv">Totale delle spese accessorie in valuta</param>
    ''' <param name="dTotmerce">Totale merce</param>
    ''' <param name="dTotmercev">Totale merce in valuta</param>
    ''' <param name="dQuota">Restituisce la quota percentuale da applicare - Campo ec_spese</param>
    ''' <param name="dQuota2">Restituisce la quota percentuale da applicare - Campo ec_spese2 </param>
    ''' <param name="dQuotav">Restituisce la quota percentuale da applicare in valuta - Campo ec_spesev</param>
    Public Overridable Sub AggSpeaccRiga_DeterminaQuote(ByVal dtrEC As DataRow, ByVal dSpeacc As Decimal, ByVal dSpeacc2 As Decimal, ByVal dSpeaccv As Decimal, ByVal dTotmerce As Decimal, ByVal dTotmercev As Decimal, ByRef dQuota As Decimal, ByRef dQuota2 As Decimal, ByRef dQuotav As Decimal)
        Try
            ' A zero base yields zero shares instead of dividing by zero. For example, a line
            ' worth 300 with 60 of expenses over a base of 750 gets 300*60/750 = 24.
            If dTotmerce <> 0 Then
                dQuota = ArrDbl(((NTSCDec(dtrEC.Item("ec_valore")) * dSpeacc) / dTotmerce), oCldBoll.TrovaNdec(0))
                dQuota2 = ArrDbl(((NTSCDec(dtrEC.Item("ec_valore")) * dSpeacc2) / dTotmerce), oCldBoll.TrovaNdec(0))
            Else
                dQuota = 0
                dQuota2 = 0
            End If

            ' dQuotav is assigned only for currency documents. Otherwise the ByRef argument keeps
            ' the caller's value.
            If NTSCInt(dttET.Rows(0).Item("et_valuta")) Then
                If dTotmercev <> 0 Then
                    dQuotav = ArrDbl(((NTSCDec(dtrEC.Item("ec_valorev")) * dSpeaccv) / dTotmercev), oCldBoll.TrovaNdec(NTSCInt(dttET.Rows(0).Item("et_valuta"))))
                Else
                    dQuotav = 0
                End If
            End If

        Catch ex As Exception
            ' If an exception occurs, any quota already computed stays as it was written.
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
