' Writes one row into the mmtrans movement table for a sales document line. The row is built from
' three sources: explicit amounts and keys passed by the caller, fields read from a DataRow of the
' source line (columns prefixed lce_, mo_ and ar_), and fixed constants. The values are joined
' into a single INSERT statement and run through the inherited Execute against the DBAZI database.
' Errors come back to the caller as an NTSException that carries the SQL text. There is no Boolean
' failure path.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__APP
Imports SytaVan.CLD__CONFIG

Partial Public Class CLDDBAVST
    Inherits CLD__BASE

#Region "Funzioni specifiche dei modui di vendita"

    ''' <summary>
    ''' Inserts one mmtrans line of type 'T' for the current year, using strSerieDoc, lNumT and
    ''' lMmriga as the document key and lIIMmtransT as instid. dtrMovord must contain every column
    ''' read below; a missing column throws and is rethrown as NTSException. Both IIf branches are
    ''' evaluated, so mo_riga and mo_ktriga are always read. Every exit is either True or an
    ''' exception.
    ''' </summary>
    Public Overridable Function RecodVersaInsertMotransT( _
                            ByVal strDitta As String _
                            , ByVal nMag1 As Integer _
                            , ByVal nMag2 As Integer _
                            , ByVal nCau1 As Integer _
                            , ByVal dColli As Decimal _
                            , ByVal dQuant As Decimal _
                            , ByVal dPrezzo As Decimal _
                            , ByVal dScont1 As Decimal _
                            , ByVal dScont2 As Decimal _
                            , ByVal dScont3 As Decimal _
                            , ByVal nCodiva As Integer _
                            , ByVal dPreziva As Decimal _
                            , ByVal dPrezvalc As Decimal _
                            , ByVal dProvv1 As Decimal _
                            , ByVal strFlstat As String _
                            , ByVal dProvv2 As Decimal _
                            , ByVal dPrelist As Decimal _
                            , ByVal dMassaKg As Decimal _
                            , ByVal dMassaUM2 As Decimal _
                            , ByVal dValstat As Decimal _
                            , ByVal strProorig As String _
                            , ByVal dmmValore As Decimal _
                            , ByVal dQtadisimp As Decimal _
                            , ByVal dColdisimp As Decimal _
                            , ByVal dValdisimp As Decimal _
                            , ByVal dVProvv As Decimal _
                            , ByVal dVProvv2 As Decimal _
                            , ByVal dMmValorev As Decimal _
                            , ByVal dScont4 As Decimal _
                            , ByVal dScont5 As Decimal _
                            , ByVal dScont6 As Decimal _
                            , ByVal lIIMotransY As Integer _
                            , ByVal dtrMovord As DataRow _
                            , ByVal strSerieDoc As String _
                            , ByVal lNumT As Integer _
                            , ByVal lMmriga As Integer _
                            , ByVal lIIMmtransT As Integer _
                            ) As Boolean

        ' Set to empty before the Try so the Catch can pass it to GestError even when a failure
        ' happens before the statement is built.
        Dim strSQL As String = ""
        Dim strCampi As String = ""

        Try
            ' The column list is matched to the VALUES list by position only. Adding, removing or
            ' reordering a column here needs the same change at the same place in the values
            ' below, or data lands in the wrong column. mm_flevas is absent from the list, while
            ' mm_salcon receives lce_flevas from the row.
            strCampi = "codditt, instid, mm_tipork, mm_anno, mm_serie, mm_numdoc, " + _
                        "mm_riga, mm_magaz, mm_magaz2, mm_causale, mm_causale2, mm_codart, " + _
                        "mm_unmis, mm_descr, mm_colli, mm_quant , " + _
                        "mm_prezzo, mm_scont1, mm_scont2, mm_scont3, " + _
                        "mm_codiva, mm_preziva, mm_prezvalc, mm_controp, " + _
                        "mm_provv, mm_commen, mm_flelab, mm_flcom, mm_flstat, " + _
                        "mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, " + _
                        "mm_salcon, mm_matric, mm_stasino, mm_prelist, " + _
                        "mm_codnomc, mm_massakg, mm_massaum2, mm_valstat, " + _
                        "mm_proorig, mm_provv2, mm_percvst, mm_codcfam, " + _
                        "mm_commeca, mm_subcommeca, mm_valore, mm_qtadisimp, " + _
                        "mm_coldisimp, mm_valdisimp, mm_lotto, mm_qtafatt, " + _
                        "mm_contocontr, mm_codcena, mm_desint, mm_codvuo, mm_vprovv, " + _
                        "mm_vprovv2, mm_ump, mm_note, mm_numpac, mm_codclie, mm_prtipo, " + _
                        "mm_pranno, mm_prserie, mm_prnum, mm_prriga, mm_cltipo, mm_clanno, " + _
                        "mm_clserie, mm_clnum, mm_clriga, mm_nptipo, mm_npanno, mm_npserie, " + _
                        "mm_npnum, mm_npriga, mm_npqtadis, mm_npcoldis, mm_npvaldis, " + _
                        "mm_npsalcon, mm_nprcoleva, mm_nprquaeva, mm_nprflevas, mm_nprvalore, " + _
                        "mm_misura1, mm_misura2, mm_misura3, mm_ultagg, " + _
                        "mm_perqta, mm_flkit, mm_ktriga, mm_prezivav, mm_valorev, mm_valdisimpv, " + _
                        "mm_numpacv, mm_npvaldisv, " + _
                        "mm_nprvalorev, mm_costorel, mm_datini, mm_datfin, " + _
                        "mm_actipo, mm_acanno, mm_acserie, mm_acnum, " + _
                        "mm_scont4, mm_scont5, mm_scont6, " + _
                        "mm_cctipo, mm_ccanno, mm_ccserie, mm_ccnum, mm_ccriga, mm_numpex, " + _
                        "mm_flprznet, mm_flforf, mm_verdb, mm_umprz, mm_qtap, mm_przp, " + _
                        "mm_przpval, mm_przpiva, mm_qtapdis, mm_npqtapdis, mm_nprqtapeva, " + _
                        "mm_fase, mm_codlavo, mm_pmtaskid, mm_pmsalcon, mm_pmqtadis, " + _
                        "mm_pmvaldis, mm_ubicaz"

            'mm_flevas al momento non viene popolato

            strSQL = "INSERT INTO mmtrans (" & strCampi & ") VALUES (" & CStrSQL(strDitta) & _
              ", " & lIIMmtransT & ", 'T', " & NTSCInt(Year(Now)) & _
              ", " & CStrSQL(strSerieDoc) & ", " & lNumT & ", " & lMmriga & _
              ", " & nMag1 & ", " & nMag2 & _
              ", " & nCau1 & ", 0, " & _
              CStrSQL(NTSCStr(dtrMovord("lce_codart"))) & ", " & CStrSQL(NTSCStr(dtrMovord("mo_unmis"))) & _
              ", " & CStrSQL(NTSCStr(dtrMovord("mo_descr"))) & ", " & _
              CDblSQL(dColli) & ", " & CDblSQL(dQuant) & ", " & _
              CDblSQL(dPrezzo) & ", " & CDblSQL(dScont1) & ", " & _
              CDblSQL(dScont2) & ", " & CDblSQL(dScont3) & ", " & _
              nCodiva & ", " & CDblSQL(dPreziva) & ", " & _
              CDblSQL(dPrezvalc) & ", " & _
              CDblSQL(NTSCDec(dtrMovord("mo_controp"))) & ", " & CDblSQL(dProvv1) & ", " & _
              CDblSQL(NTSCDec(dtrMovord("mo_commen"))) & ", 'N', 'N', " & _
              CStrSQL(strFlstat) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("lce_ortipo"))) & ", " & _
              CDblSQL(NTSCDec(dtrMovord("lce_oranno"))) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("lce_orserie"))) & ", " & _
              CDblSQL(NTSCDec(dtrMovord("lce_ornum"))) & ", " & CDblSQL(NTSCDec(dtrMovord("lce_orriga"))) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("lce_flevas"))) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("mo_matric"))) & ", 'S', " & _
              CDblSQL(dPrelist) & "," & _
              CStrSQL(NTSCStr(dtrMovord("ar_codnomc"))) & ", " & _
              CDblSQL(dMassaKg) & ", " & CDblSQL(dMassaUM2) & ", " & _
              CDblSQL(dValstat) & ", " & CStrSQL(strProorig) & ", " & _
              CDblSQL(dProvv2) & ", " & CDblSQL(NTSCDec(dtrMovord("ar_percvst"))) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("mo_codcfam"))) & ", " & _
              CDblSQL(NTSCDec(dtrMovord("lce_commeca"))) & ", " & _
              CStrSQL(NTSCStr(dtrMovord("lce_subcommeca"))) & "," & CDblSQL(dmmValore) & ", "


            ' This second half starts at mm_qtadisimp. The run of NULL and 0 values fills the pr,
            ' cl and np link groups (tipo and serie as NULL, year, number and row as 0). The np
            ' groups also get 'C' in mm_npsalcon and mm_nprflevas. Later literals fill mm_qtafatt,
            ' mm_codvuo, mm_numpac and the ac and cc link groups the same way, and mm_pmsalcon
            ' gets 'C'. mm_ultagg takes the current date and time through CDataOraSQL. mm_datini
            ' and mm_datfin both take today through CDataSQL. mm_ktriga uses mo_riga when mo_flkit
            ' is "A" or "S", and mo_ktriga otherwise. For example, mo_flkit "S" with mo_riga 5
            ' stores 5, while mo_flkit "N" with mo_ktriga 3 stores 3. mm_flkit itself is copied
            ' from the row as it is.
            strSQL = strSQL + CDblSQL(dQtadisimp) + ", " + _
               CDblSQL(dColdisimp) + ", " + CDblSQL(dValdisimp) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_lotto"))) + ", 0, " + CDblSQL(NTSCDec(dtrMovord("mo_contocontr"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_codcena"))) + ", " + CStrSQL(NTSCStr(dtrMovord("mo_desint"))) + ", 0, " + _
               CDblSQL(dVProvv) + ", " + CDblSQL(dVProvv2) + ", " + _
               CStrSQL(NTSCStr(dtrMovord("mo_ump"))) + ", " + _
               CStrSQL(NTSCStr(dtrMovord("lce_note"))) + ", 0, " + _
               CDblSQL(NTSCDec(dtrMovord("mo_codclie"))) + ", NULL, 0, NULL, 0, 0, NULL, 0, NULL, 0, 0, " + _
               "NULL, 0, NULL, 0, 0, 0, 0, 0, 'C', 0, 0, 'C', 0, " + _
               CDblSQL(NTSCDec(dtrMovord("mo_misura1"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_misura2"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_misura3"))) + ", " + _
               CDataOraSQL(Now) + ", " + CDblSQL(NTSCDec(dtrMovord("mo_perqta"))) + ", " + _
               CStrSQL(NTSCStr(dtrMovord("mo_flkit"))) + ", " + _
               CDblSQL(NTSCDec(IIf((NTSCStr(dtrMovord("mo_flkit")) = "A") Or (NTSCStr(dtrMovord("mo_flkit")) = "S"), dtrMovord("mo_riga"), dtrMovord("mo_ktriga")))) + ", 0, " + _
               CDblSQL(dMmValorev) + ", 0, 0, 0, 0, 0, " + _
               CDataSQL(Now) + ", " + CDataSQL(Now) + ", NULL, 0, NULL, 0, " + _
               CDblSQL(dScont4) + ", " + CDblSQL(dScont5) + ", " + CDblSQL(dScont6) + ", " + _
               "NULL, 0, NULL, 0, 0, 0, " + _
               CStrSQL(NTSCStr(dtrMovord("mo_flprznet"))) + ", " + _
               CStrSQL(NTSCStr(dtrMovord("mo_flforf"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_verdb"))) + ", " + _
               CStrSQL(NTSCStr(dtrMovord("mo_umprz"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_qtap"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_przp"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_przpval"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_przpiva"))) + ", 0, 0, 0, " + _
               CDblSQL(NTSCDec(dtrMovord("mo_fase"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_codlavo"))) + ", " + _
               CDblSQL(NTSCDec(dtrMovord("mo_pmtaskid"))) + ", " + _
               "'C', 0, 0, " + _
               CStrSQL(NTSCStr(dtrMovord("mo_ubicaz"))) + ")"

            ' The statement runs against the database chosen by DBTIPO.DBAZI, with Nothing as the
            ' third argument. Any exception raised here skips the Return and goes to the Catch.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' This line is reached only after Execute completes without throwing, so True means
            ' the INSERT was issued.
            Return True
        Catch ex As Exception
            ' GestError receives the exception, this instance, the SQL text (empty if the failure
            ' came before the statement was built) and oApp.InfoError. Its result becomes the
            ' message of a new NTSException, so callers must catch that type instead of testing
            ' for a False return.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

End Class
