' Decides from a company's settings table whether a given document type counts as one kind or the
' other, and keeps an obsolete DeleteDoc overload that forwards to a longer overload.
Imports metodiDB = SytaVan.CLN__STD
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN_CONSTANTS
Imports System.Xml.XPath

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    Public Overridable Function ResoDaCliente(ByVal strDitta As String, ByVal nTipoBF As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtsTipoOrdRecord As New DataTable
        Try
            ' Reads the company's settings row whose tb_codpecs is 1.
            sSQL = " select * from tabpecs where codditt = " & CStrSQL(strDitta) &
            " and tb_codpecs = 1"
            dtsTipoOrdRecord = Me.OpenRecordset(sSQL, DBTIPO.DBAZI, Nothing)
            If dtsTipoOrdRecord.Rows.Count > 0 Then
                ' If the stored tb_codtbpfarrm is 5, nTipoBF 5 gives False and any other type
                ' gives True.
                If nTipoBF = NTSCInt(dtsTipoOrdRecord.Rows(0)("tb_codtbpfarrm")) Then
                    Return False
                Else
                    Return True
                End If
            Else
                ' A company with no such settings row always gets False.
                Return False
            End If
        Catch ex As Exception
            ' After GestErr handles the error, the function ends without a Return, so it yields
            ' False.
            GestErr(ex, Me, "")
        Finally
            ' Runs after the result has already been chosen, so it does not change it.
            dtsTipoOrdRecord.Clear()
        End Try
    End Function

    <Obsolete()> _
    Public Overridable Overloads Function DeleteDoc(ByVal strState As String, ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection, ByVal bModPM As Boolean, ByVal bModTCO As Boolean, ByVal dtInizEser As Date, ByVal bCarichiProdDaAvmg As Boolean, ByVal bNuovoDaImportExport As Boolean, ByVal bCa2 As Boolean, ByVal bModSQ As Boolean, ByVal bTerzista As Boolean, ByVal strNetProDB As String, ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, ByVal bModDII As Boolean, ByVal bCollegaMG_DI As Boolean, ByVal bModCS As Boolean, ByVal bClavMan As Boolean, ByVal bNes As Boolean, ByVal nMagNesting As Integer) As Boolean
        Try
            Dim bLoadDocToDelete As Boolean = False
            ' Forwards every argument unchanged, with bLoadDocToDelete fixed to False.
            Return DeleteDoc(strState, ds, dbConn, bModPM, bModTCO, dtInizEser, bCarichiProdDaAvmg, bNuovoDaImportExport, bCa2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, bModCS, bClavMan, bNes, nMagNesting, bLoadDocToDelete)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
