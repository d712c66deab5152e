' Reads the form's price text boxes as decimals. One method computes the percentage gap between
' the base price and the last cost and writes it back to a text box. The other copies eight
' new-price boxes into an array. Each rethrows any error as an NTSException built by GestError.
Imports System
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports System.Data.OleDb
Imports System.Math

Partial Public Class FRMMGRCPR
    Inherits FRM__CHIL

#Region " Metodi "

    Public Overridable Sub CalcolaScostamento()
        Dim dScost As Decimal = 0
        Try
            dScost = 0
            ' A zero base price skips the division, so the gap stays 0.
            If CLN__STD.NTSCDec(edPrezzoBase.Text) <> 0 Then
                ' For example, base 200 and cost 150 give (200-150)/200*100 = 25 before ArrDbl
                ' with 2 is applied; a cost above the price gives a negative value.
                dScost = CLN__STD.ArrDbl(((CLN__STD.NTSCDec(edPrezzoBase.Text) - CLN__STD.NTSCDec(edUltimoCosto.Text)) / CLN__STD.NTSCDec(edPrezzoBase.Text)) * 100, 2)
            End If
            edScostamento.Text = dScost.ToString
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    Public Overridable Sub CaricaArrayDaTxt()
        Try
            ' Slots 1 to 8 are filled and slot 0 is left untouched, so dPrezzoNewTxt needs at
            ' least nine elements.
            dPrezzoNewTxt(1) = CLN__STD.NTSCDec(edPrezzoNew1.Text)
            dPrezzoNewTxt(2) = CLN__STD.NTSCDec(edPrezzoNew2.Text)
            dPrezzoNewTxt(3) = CLN__STD.NTSCDec(edPrezzoNew3.Text)
            dPrezzoNewTxt(4) = CLN__STD.NTSCDec(edPrezzoNew4.Text)
            dPrezzoNewTxt(5) = CLN__STD.NTSCDec(edPrezzoNew5.Text)
            dPrezzoNewTxt(6) = CLN__STD.NTSCDec(edPrezzoNew6.Text)
            dPrezzoNewTxt(7) = CLN__STD.NTSCDec(edPrezzoNew7.Text)
            dPrezzoNewTxt(8) = CLN__STD.NTSCDec(edPrezzoNew8.Text)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

#End Region

End Class
