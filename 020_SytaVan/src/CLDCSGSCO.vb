' Loads, checks and saves the nncontras records together with their nnrinnovi and nnmovctra child
' rows. GetDataApri or GetDataNuovo builds one DataSet holding the tables NNCONTRAS, NNRINNOVI and
' NNMOVCTRA, and SalvaContratto later reads those same table names back to write the data. Saving
' replaces the stored rows: inside one transaction CancellaContratto deletes them, and the rows in
' the DataSet are inserted again. The smaller methods return single lookups, status checks or SQL
' text, or run status, path and bulk updates. SQL is built as text, with values passed through
' CLN__STD helpers, run through the base class's OpenRecordset or Execute, and errors are rethrown
' as NTSException built by CLN__STD.GestError.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Reflection

Partial Public Class CLDCSGSCO
    Inherits CLD__BASE


    ''' <summary>
    ''' Loads one stored contract for editing, running three queries that share the company and
    ''' lSecoNumcontr filter. Each xx_ column holds a description from a joined lookup table.
    ''' xx_descr, xx_desconto1, xx_desconto2, xx_abi and xx_cab come back as empty strings, so those
    ''' columns exist for the caller to fill. Every join is a LEFT JOIN, so an unmatched code keeps
    ''' the row and leaves its xx_ column null. The method returns True or throws.
    ''' </summary>
    Public Overridable Function GetDataApri(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByRef ds As System.Data.DataSet) As Boolean
        ' strSQL is declared before the Try so the Catch can pass GestError the text of the
        ' statement that failed.
        Dim strSQL As String = ""


        Try
            ' The organig join puts og_tipork 'I', og_conto 0 and og_codlead 0 in its ON clause
            ' rather than the WHERE, so when no entry matches, xx_opabit is null and the contract
            ' row is still returned. tabciva is joined on the code alone, without codditt.
            strSQL = "SELECT nncontras.*, dd_nomdest as xx_coddest, tb_desnntc as xx_codnntc, " & _
                     " ar_descr as xx_cartcanas, co_descr1 as xx_commeca, tb_descena as xx_codcena, " & _
                     " tb_desciva as xx_codiva, tb_descove as xx_controp, ac_descr1 as xx_contocontr, " & _
                     " og_descont + ' ' + og_descont2 as xx_opabit, '' as xx_descr, " & _
                     " '' as xx_desconto1, '' as xx_desconto2, '' as xx_abi, '' as xx_cab " & _
                     " FROM (((((((((nncontras LEFT JOIN destdiv ON nncontras.codditt = destdiv.codditt AND nncontras.nnc_conto = destdiv.dd_conto AND nncontras.nnc_coddest = destdiv.dd_coddest)" & _
                     " LEFT JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc)" & _
                     " LEFT JOIN artico ON nncontras.codditt = artico.codditt AND nncontras.nnc_cartcanas = artico.ar_codart)" & _
                     " LEFT JOIN commess ON nncontras.codditt = commess.codditt AND nncontras.nnc_commeca = commess.co_comme)" & _
                     " LEFT JOIN tabcena ON nncontras.codditt = tabcena.codditt AND nncontras.nnc_codcena = tabcena.tb_codcena)" & _
                     " LEFT JOIN tabciva ON nncontras.nnc_codiva = tabciva.tb_codciva)" & _
                     " LEFT JOIN tabcove ON nncontras.codditt = tabcove.codditt AND nncontras.nnc_controp = tabcove.tb_codcove)" & _
                     " LEFT JOIN anagca ON nncontras.codditt = anagca.codditt AND nncontras.nnc_contocontr = anagca.ac_conto)" & _
                     " LEFT JOIN organig ON nncontras.codditt = organig.codditt AND nncontras.nnc_opabit = organig.og_progr AND og_tipork = 'I' AND og_conto = 0 AND og_codlead = 0)" & _
                     " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & lSecoNumcontr
            ' This first call creates the DataSet. The two calls below pass ds back in with a
            ' different table name, so all three tables end up in the object that SalvaContratto
            ' reads by name.
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            ' tabcage is joined twice, the second time as tabcage2, so that nnr_codcage and
            ' nnr_codcage2 each get their own tb_descage. tabpaga is matched on the code alone.
            strSQL = " SELECT nnrinnovi.*, tb_despaga as xx_codpaga, tabcage.tb_descage as xx_codcage, " & _
                     " tabcage2.tb_descage as xx_codcage2 " & _
                     " FROM (((nnrinnovi LEFT JOIN tabpaga ON nnrinnovi.nnr_codpaga = tabpaga.tb_codpaga)" & _
                     " LEFT JOIN tabcage ON nnrinnovi.codditt = tabcage.codditt AND nnrinnovi.nnr_codcage = tabcage.tb_codcage)" & _
                     " LEFT JOIN tabcage tabcage2 ON nnrinnovi.codditt = tabcage2.codditt AND nnrinnovi.nnr_codcage2 = tabcage2.tb_codcage)" & _
                     " WHERE nnrinnovi.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lSecoNumcontr
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI", ds)

            ' artico is joined twice: once for nnr_codart, and once as artico2 for nnr_cartcanas.
            ' No nnr_rinnid filter is applied, so the lines of every renewal of the contract are
            ' loaded, unlike in RinnoviGetAnalitico.
            strSQL = " SELECT nnmovctra.*, artico.ar_descr as xx_codart, artico2.ar_descr as xx_cartcanas, " & _
                     " tb_desciva as xx_codiva, tb_descove as xx_controp, ac_descr1 as xx_contocontr " & _
                     " FROM (((((nnmovctra LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart)" & _
                     " LEFT JOIN artico artico2 ON nnmovctra.codditt = artico2.codditt AND nnmovctra.nnr_cartcanas = artico2.ar_codart)" & _
                     " LEFT JOIN tabciva ON nnmovctra.nnr_codiva = tabciva.tb_codciva)" & _
                     " LEFT JOIN tabcove ON nnmovctra.codditt = tabcove.codditt AND nnmovctra.nnr_controp = tabcove.tb_codcove)" & _
                     " LEFT JOIN anagca ON nnmovctra.codditt = anagca.codditt AND nnmovctra.nnr_contocontr = anagca.ac_conto)" & _
                     " WHERE nnmovctra.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lSecoNumcontr
            ds = Me.OpenRecordset(strSQL, , "NNMOVCTRA", ds)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Runs the same three queries as GetDataApri but filters on contract number -1. As long as no
    ''' contract is stored under -1, each table comes back with its full column set, xx_ columns
    ''' included, and no rows. This gives an empty structure for a new contract that can later be
    ''' passed to SalvaContratto with bNew True.
    ''' </summary>
    Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try

            strSQL = "SELECT nncontras.*, dd_nomdest as xx_coddest, tb_desnntc as xx_codnntc, " & _
                    " ar_descr as xx_cartcanas, co_descr1 as xx_commeca, tb_descena as xx_codcena, " & _
                    " tb_desciva as xx_codiva, tb_descove as xx_controp, ac_descr1 as xx_contocontr, " & _
                    " og_descont + ' ' + og_descont2 as xx_opabit, '' as xx_descr, " & _
                    " '' as xx_desconto1, '' as xx_desconto2, '' as xx_abi, '' as xx_cab " & _
                    " FROM (((((((((nncontras LEFT JOIN destdiv ON nncontras.codditt = destdiv.codditt AND nncontras.nnc_conto = destdiv.dd_conto AND nncontras.nnc_coddest = destdiv.dd_coddest)" & _
                    " LEFT JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc)" & _
                    " LEFT JOIN artico ON nncontras.codditt = artico.codditt AND nncontras.nnc_cartcanas = artico.ar_codart)" & _
                    " LEFT JOIN commess ON nncontras.codditt = commess.codditt AND nncontras.nnc_commeca = commess.co_comme)" & _
                    " LEFT JOIN tabcena ON nncontras.codditt = tabcena.codditt AND nncontras.nnc_codcena = tabcena.tb_codcena)" & _
                    " LEFT JOIN tabciva ON nncontras.nnc_codiva = tabciva.tb_codciva)" & _
                    " LEFT JOIN tabcove ON nncontras.codditt = tabcove.codditt AND nncontras.nnc_controp = tabcove.tb_codcove)" & _
                    " LEFT JOIN anagca ON nncontras.codditt = anagca.codditt AND nncontras.nnc_contocontr = anagca.ac_conto)" & _
                    " LEFT JOIN organig ON nncontras.codditt = organig.codditt AND nncontras.nnc_opabit = organig.og_progr AND og_tipork = 'I' AND og_conto = 0 AND og_codlead = 0)" & _
                    " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = -1"

            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            strSQL = " SELECT nnrinnovi.*, tb_despaga as xx_codpaga, tabcage.tb_descage as xx_codcage, " & _
                     " tabcage2.tb_descage as xx_codcage2 " & _
                     " FROM (((nnrinnovi LEFT JOIN tabpaga ON nnrinnovi.nnr_codpaga = tabpaga.tb_codpaga)" & _
                     " LEFT JOIN tabcage ON nnrinnovi.codditt = tabcage.codditt AND nnrinnovi.nnr_codcage = tabcage.tb_codcage)" & _
                     " LEFT JOIN tabcage tabcage2 ON nnrinnovi.codditt = tabcage2.codditt AND nnrinnovi.nnr_codcage2 = tabcage2.tb_codcage)" & _
                     " WHERE nnrinnovi.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = -1"
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI", ds)

            strSQL = " SELECT nnmovctra.*, artico.ar_descr as xx_codart, artico2.ar_descr as xx_cartcanas, " & _
                     " tb_desciva as xx_codiva, tb_descove as xx_controp, ac_descr1 as xx_contocontr " & _
                     " FROM (((((nnmovctra LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart)" & _
                     " LEFT JOIN artico artico2 ON nnmovctra.codditt = artico2.codditt AND nnmovctra.nnr_cartcanas = artico2.ar_codart)" & _
                     " LEFT JOIN tabciva ON nnmovctra.nnr_codiva = tabciva.tb_codciva)" & _
                     " LEFT JOIN tabcove ON nnmovctra.codditt = tabcove.codditt AND nnmovctra.nnr_controp = tabcove.tb_codcove)" & _
                     " LEFT JOIN anagca ON nnmovctra.codditt = anagca.codditt AND nnmovctra.nnr_contocontr = anagca.ac_conto)" & _
                     " WHERE nnmovctra.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = -1"
            ds = Me.OpenRecordset(strSQL, , "NNMOVCTRA", ds)


            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns only nnc_numcontr for the given number. An empty table tells the caller that no
    ''' contract of this company uses that number. The number arrives as text and goes through
    ''' NTSCInt before it is placed in the SQL.
    ''' </summary>
    Public Overridable Function GetContratti(ByVal strDitta As String, ByVal stredNumcontr As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_numcontr FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & CLN__STD.NTSCInt(stredNumcontr)
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Reads the values tied to a tabnntc code by following a chain of joins: tb_cartcanas leads to
    ''' the artico row, and that article's ar_codiva, ar_controp and ar_numecr lead to tabciva,
    ''' tabcove and tabcena. anagca is then reached through tabcove.tb_concova. Later joins key on
    ''' columns of earlier tables, so if tb_cartcanas matches no article, every column after
    ''' tb_cartcanas is null.
    ''' </summary>
    Public Overridable Function ValidaCodnntc(ByVal strDitta As String, ByVal stredCodnntc As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT tb_cartcanas, ar_descr, ar_codiva, ar_controp, ar_numecr, tb_desciva, tb_descove, tb_concova, ac_descr1, tb_descena " & _
                     "FROM ((((tabnntc LEFT JOIN artico ON tabnntc.codditt = artico.codditt AND tabnntc.tb_cartcanas = artico.ar_codart) " & _
                     "LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva) " & _
                     "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controp = tabcove.tb_codcove) " & _
                     "LEFT JOIN anagca ON tabcove.codditt = anagca.codditt AND tabcove.tb_concova = anagca.ac_conto) " & _
                     "LEFT JOIN tabcena ON artico.codditt = tabcena.codditt AND artico.ar_numecr = tabcena.tb_codcena " & _
                     "WHERE tabnntc.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tabnntc.tb_codnntc = " & CLN__STD.NTSCInt(stredCodnntc)
            ds = Me.OpenRecordset(strSQL, , "TABNNTC")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads the two description parts of an organig entry under the same og_tipork, og_conto and
    ''' og_codlead filter the load queries use, so the result matches xx_opabit. Here og_descont and
    ''' og_descont2 come back as separate columns, while the load queries join them with a space.
    ''' </summary>
    Public Overridable Function GetOrganig(ByVal strDitta As String, ByVal stredOpabit As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT og_descont, og_descont2 FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_progr = " & CLN__STD.NTSCInt(stredOpabit) & " AND og_tipork = 'I' AND og_conto = 0 AND og_codlead = 0"
            ds = Me.OpenRecordset(strSQL, , "ORGANIG")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads tb_gestprzucan from the tabpecs entry with tb_codpecs 1 for the company. The table is
    ''' empty when that entry does not exist.
    ''' </summary>
    Public Overridable Function GetTabpecs(ByVal strDitta As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT tb_gestprzucan FROM tabpecs WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codpecs = 1"
            ds = Me.OpenRecordset(strSQL, , "TABPECS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns only nnc_tipocon for the contract whose number is given as text. The number is
    ''' converted with NTSCInt before it is concatenated.
    ''' </summary>
    Public Overridable Function GetNNContas(ByVal strDitta As String, ByVal strCod As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_tipocon FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & CLN__STD.NTSCInt(strCod)
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Looks for another contract that already holds the same article and serial pair. The contract
    ''' must have nnc_status 'C', and the pair must sit on a line of a renewal with nnr_statusp 'C'.
    ''' Contract lNumcontr is excluded, so a contract never matches against itself. TOP 1 limits the
    ''' result to at most one row, and an empty table means no such contract was found.
    ''' </summary>
    Public Overridable Function GetArtMatrDuplicata(ByVal strDitta As String, ByVal lNumcontr As Integer,
                                                    ByVal strCodart As String, ByVal strMatric As String,
                                                    ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' The INNER JOINs require the header, the renewal and the line to all exist. A
            ' contract without renewals or lines can never be reported.
            strSQL = "SELECT TOP 1 nncontras.nnc_numcontr FROM " & _
                    "(nncontras INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr) " & _
                    "INNER JOIN nnmovctra ON nnrinnovi.codditt = nnmovctra.codditt AND nnrinnovi.nnr_numcontr = nnmovctra.nnr_numcontr AND nnrinnovi.nnr_rinnid = nnmovctra.nnr_rinnid " & _
                    "WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nncontras.nnc_numcontr <> " & lNumcontr & " " & _
                    "AND nncontras.nnc_status = 'C' AND nnrinnovi.nnr_statusp = 'C' " & _
                    "AND nnmovctra.nnr_codart = " & CLN__STD.CStrSQL(strCodart) & " " & _
                    "AND nnmovctra.nnr_matric = " & CLN__STD.CStrSQL(strMatric)
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload with no error text parameter. It delegates to the full SalvaContratto
    ''' below.
    ''' </summary>
    Public Overridable Function SalvaContratto(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByVal ds As System.Data.DataSet,
                                               ByVal bNew As Boolean) As Boolean
        Dim strSQL As String = ""

        Try
            ' strErr starts as "", and lSecoNumcontr is ByVal here, so a renumbering message and
            ' the new number do not reach this caller. Value changes written into the rows of ds
            ' are still seen, because the same DataSet object is modified.
            Return SalvaContratto(strDitta, lSecoNumcontr, ds, bNew, "")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes the whole contract from ds. A custom hook may take over; otherwise, inside one
    ''' transaction, a new contract's number is reserved or replaced, the stored rows are deleted,
    ''' and the header, renewal and line rows are inserted in that order. On success, lSecoNumcontr
    ''' and strErr report the number actually used and any renumbering message. Every failure rolls
    ''' back, closes the connection and throws.
    ''' </summary>
    Public Overridable Function SalvaContratto(ByVal strDitta As String, ByRef lSecoNumcontr As Integer, ByRef ds As System.Data.DataSet,
                                               ByVal bNew As Boolean, ByRef strErr As String) As Boolean
        Dim strSQL As String
        Dim strValori As String
        Dim dbConn As DbConnection
        Dim ds2 As DataSet
        Dim i As Integer, j As Integer, nRes As Integer

        strSQL = ""
        strValori = ""
        dbConn = Nothing
        ds2 = Nothing

        Try
            ' The parameter list follows the signature order, so a custom implementation can read
            ' and overwrite values by position: 1 is the number, 2 is the DataSet, 4 is the
            ' message.
            Dim param As New ArrayList(New Object() {strDitta, lSecoNumcontr, ds, bNew, strErr})
            Dim result As Object = Nothing
            ' When the custom function handles the call, positions 1, 2 and 4 are copied back into
            ' the ByRef parameters and its result is returned. Nothing below runs.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, param, result) Then
                lSecoNumcontr = CLN__STD.NTSCInt(param(1))
                ds = CType(param(2), DataSet)
                strErr = CLN__STD.NTSCStr(param(4))
                Return CBool(result)
            End If


            ' The connection opened here is passed to AggNuma, CancellaContratto and every
            ' Execute, so all writes happen inside the transaction. That transaction ends with
            ' ChiudiTrans on success or AnnullaTrans on failure.
            dbConn = Me.ApriDB()

            Me.ApriTrans(dbConn)


            ' Only a new contract reserves a number. An edited contract keeps lSecoNumcontr, and
            ' its old rows are simply replaced.
            If bNew = True Then
                ' Checks whether another save has already stored a contract under the number the
                ' caller prepared.
                strSQL = "SELECT nnc_numcontr FROM NNCONTRAS WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & lSecoNumcontr
                ds2 = Me.OpenRecordset(strSQL, , "NNCONTRAS")
                If ds2.Tables("NNCONTRAS").Rows.Count > 0 Then

                    ' The number is taken, so AggNuma is called on the open connection and its
                    ' result j is compared with the prepared number.
                    j = Me.AggNuma(strDitta, "C6", " ", 0, lSecoNumcontr, True, True, , dbConn)
                    ' Example: the caller prepared 120, 120 is already stored, and AggNuma returns
                    ' 121. The header moves from 120 to 121, nnc_ncontrpr moves only if it was 120
                    ' (a value of 95 stays 95), every NNRINNOVI and NNMOVCTRA row gets 121, and
                    ' strErr ends with |121|. If j equals 120, nothing is renumbered.
                    If j <> lSecoNumcontr Then
                        lSecoNumcontr = j
                        ' nnc_ncontrpr follows the new number only when it pointed to the contract
                        ' itself, and every renewal and line row is renumbered too. Without this
                        ' the child rows would be inserted under the old number.
                        If CLN__STD.NTSCInt(ds.Tables("NNCONTRAS").Rows(0).Item("nnc_ncontrpr")) = CLN__STD.NTSCInt(ds.Tables("NNCONTRAS").Rows(0).Item("nnc_numcontr")) Then ds.Tables("NNCONTRAS").Rows(0).Item("nnc_ncontrpr") = lSecoNumcontr
                        ds.Tables("NNCONTRAS").Rows(0).Item("nnc_numcontr") = lSecoNumcontr
                        For i = 0 To ds.Tables("NNRINNOVI").Rows.Count - 1
                            ds.Tables("NNRINNOVI").Rows(i).Item("nnr_numcontr") = lSecoNumcontr
                        Next i
                        For i = 0 To ds.Tables("NNMOVCTRA").Rows.Count - 1
                            ds.Tables("NNMOVCTRA").Rows(i).Item("nnr_numcontr") = lSecoNumcontr
                        Next i
                        ' The new number is placed between | characters inside the message. strErr
                        ' is written only here, so it keeps its incoming value whenever no
                        ' renumbering happens.
                        strErr = "Attenzione: il numero progressivo utilizzato in precedenza è già stato utilizzato da un altro utente. il nuovo progressivo utilizzato è il |" & lSecoNumcontr & "|"
                    End If
                Else
                    ' The number is free. AggNuma is still called with it on the same connection,
                    ' and its return value is ignored.
                    Me.AggNuma(strDitta, "C6", " ", 0, lSecoNumcontr, True, True, , dbConn)
                End If
            End If

            ' Delete-then-insert is what turns the inserts below into a full replace. Renewals or
            ' lines the user removed from ds disappear from the database because they are not
            ' inserted again. Running this on the transaction's connection means a later failure
            ' also restores the deleted rows.
            Me.CancellaContratto(strDitta, lSecoNumcontr, dbConn)

            ' Only Rows(0) of NNCONTRAS is written, so any further header rows in ds are ignored.
            ' The column list comes from the table with the prefix "nnc_".
            strSQL = "INSERT INTO NNCONTRAS " & Me.GetQueryInsertField(ds.Tables("NNCONTRAS"), "nnc_")
            strValori = Me.GetQueryInsertValue(ds.Tables("NNCONTRAS"), ds.Tables("NNCONTRAS").Rows(0), "nnc_")

            nRes = (Execute(strSQL & " VALUES " & strValori, , dbConn))
            ' Execute returning -1 is treated as a failed insert. The code rolls back, closes and
            ' throws, and the outer Catch wraps this exception again, repeating cleanup only if
            ' the transaction or connection is still open.
            If nRes = -1 Then
                If IsInTrans = True Then Me.AnnullaTrans()
                dbConn.Close()
                Throw New NTSException(oApp.Tr(Me, 127791221369687500, _
                                               "Si è verificato un errore in fase di scrittura contratti di assistenza nncontras: Documento non salvato"))
            End If

            ' The column list is built once from the NNRINNOVI table. Only the VALUES part changes
            ' per row, and an empty table inserts nothing.
            strSQL = "INSERT INTO NNRINNOVI " & Me.GetQueryInsertField(ds.Tables("NNRINNOVI"), "nnr_")
            For i = 0 To ds.Tables("NNRINNOVI").Rows.Count - 1
                strValori = Me.GetQueryInsertValue(ds.Tables("NNRINNOVI"), ds.Tables("NNRINNOVI").Rows(i), "nnr_")
                nRes = (Execute(strSQL & " VALUES " & strValori, , dbConn))
                If nRes = -1 Then
                    If IsInTrans = True Then Me.AnnullaTrans()
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 128735427036032801, _
                                                   "Si è verificato un errore in fase di scrittura contratti di assistenza nnrinnovi: Documento non salvato"))
                Else
                    ' Each row is marked unchanged as soon as its insert succeeds.
                    ds.Tables("NNRINNOVI").Rows(i).AcceptChanges()
                End If
            Next i

            ' The line table uses the same "nnr_" prefix as the renewals, because nnmovctra
            ' columns are named nnr_ as well.
            strSQL = "INSERT INTO NNMOVCTRA " & Me.GetQueryInsertField(ds.Tables("NNMOVCTRA"), "nnr_")
            For i = 0 To ds.Tables("NNMOVCTRA").Rows.Count - 1
                strValori = Me.GetQueryInsertValue(ds.Tables("NNMOVCTRA"), ds.Tables("NNMOVCTRA").Rows(i), "nnr_")
                nRes = (Execute(strSQL & " VALUES " & strValori, , dbConn))
                If nRes = -1 Then
                    If IsInTrans = True Then Me.AnnullaTrans()
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 129435593899867334, _
                                                   "Si è verificato un errore in fase di scrittura contratti di assistenza nnmovctra: Documento non salvato"))
                Else
                    ds.Tables("NNMOVCTRA").Rows(i).AcceptChanges()
                End If
            Next i

            ' The transaction is ended only after all three tables are written, so a partial save
            ' is never left behind by a failed insert.
            Me.ChiudiTrans()
            dbConn.Close()

            ' This also clears the change state of the NNCONTRAS row, which was not accepted
            ' individually above.
            ds.AcceptChanges()

            Return True
        Catch ex As Exception
            ' Cleanup for any exception, including one from AggNuma or CancellaContratto. The
            ' connection is closed only if it was actually opened and is still open.
            If IsInTrans = True Then Me.AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = System.Data.ConnectionState.Open Then dbConn.Close()
            ' No SQL text is passed to GestError here, unlike in the other methods.
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Deletes a contract's rows in child-to-parent order: lines, then renewals, then the header. A
    ''' number with no stored rows simply deletes nothing and still returns True. With dbConn
    ''' Nothing, each DELETE runs through Execute without a connection. With a connection, all three
    ''' join that connection's transaction, as in SalvaContratto.
    ''' </summary>
    Public Overridable Function CancellaContratto(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "DELETE FROM nnmovctra WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lSecoNumcontr

            If dbConn Is Nothing Then
                Execute(strSQL)
            Else
                Execute(strSQL, , dbConn)
            End If

            strSQL = "DELETE FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lSecoNumcontr
            If dbConn Is Nothing Then
                Execute(strSQL)
            Else
                Execute(strSQL, , dbConn)
            End If

            strSQL = "DELETE FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & lSecoNumcontr
            If dbConn Is Nothing Then
                Execute(strSQL)
            Else
                Execute(strSQL, , dbConn)
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns nnc_conto of the contract whose number is given as text in stredNcontrpr. An empty
    ''' table means that number is not stored for the company.
    ''' </summary>
    Public Overridable Function GetContPrincipale(ByVal strDitta As String, ByVal stredNcontrpr As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_conto FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & CLN__STD.NTSCInt(stredNcontrpr)
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns at most one testmag row linked to this contract and renewal through tm_numcontr and
    ''' tm_rinnid. A non-empty table means at least one such document exists, and tm_tipork tells
    ''' its type.
    ''' </summary>
    Public Overridable Function GetTestmag(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByVal nIdRin As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 tm_tipork FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tm_numcontr = " & lSecoNumcontr & " AND tm_rinnid = " & nIdRin
            ds = Me.OpenRecordset(strSQL, , "TESTMAG")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the contract only when nnc_tipocon is 'P'. Because anagra is inner joined, it also
    ''' needs an anagra row for nnc_conto. Otherwise the table is empty.
    ''' </summary>
    Public Overridable Function GetContrattoPrincipale(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_numcontr, nnc_conto, nnc_datastip, nnc_clifor, an_descr1 FROM nncontras " & _
                     "INNER JOIN anagra ON nncontras.codditt = anagra.codditt " & _
                     "AND nncontras.nnc_conto = anagra.an_conto " & _
                     "WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                     "AND nncontras.nnc_numcontr = " & lNumcontrDaDupl & " " & _
                     "AND nncontras.nnc_tipocon = 'P'"

            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Finds the renewal with the highest nnr_rinnid among those with nnr_statusp 'C'. codditt and
    ''' nnr_numcontr are fixed by the WHERE, so the ORDER BY sorts only by nnr_rinnid descending.
    ''' Example: renewals 1, 2 and 3, where 1 and 3 have status 'C', return 3.
    ''' </summary>
    Public Overridable Function GetContrattoChiuso(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT TOP 1 nnr_rinnid FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & lNumcontrDaDupl & _
                     " AND nnr_statusp = 'C'" & _
                     " ORDER BY codditt, nnr_numcontr, nnr_rinnid DESC"
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same as GetContrattoChiuso but for nnr_statusp 'Z', the status UpdateContrattoPrec writes.
    ''' It returns the highest such nnr_rinnid, or an empty table.
    ''' </summary>
    Public Overridable Function GetContrattoUltimoChiuso(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT TOP 1 nnr_rinnid FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & lNumcontrDaDupl & _
                     " AND nnr_statusp = 'Z'" & _
                     " ORDER BY codditt, nnr_numcontr, nnr_rinnid DESC"
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns nnc_ultagg of the contract in a DataSet. GetTimeStampNncontras reads the same column
    ''' but returns a Date with a default.
    ''' </summary>
    Public Overridable Function TimeStamp(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_ultagg FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & lSecoNumcontr
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Like GetContrattoPrincipale, but with no nnc_tipocon filter, and it also returns nnc_status
    ''' and nnc_tipocon. The INNER JOIN with anagra still drops a contract whose nnc_conto has no
    ''' anagra row.
    ''' </summary>
    Public Overridable Function GetContratto(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try


            strSQL = "SELECT nnc_conto, nnc_datastip, nnc_status, nnc_tipocon, an_descr1 FROM nncontras " & _
                     "INNER JOIN anagra ON nncontras.codditt = anagra.codditt " & _
                     "AND nncontras.nnc_conto = anagra.an_conto " & _
                     "WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                     "AND nncontras.nnc_numcontr = " & lNumcontrDaDupl


            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Tells whether any renewal has nnr_statusp 'C'. There is no ORDER BY, so the database may
    ''' return any matching nnr_rinnid, and only the presence of a row can be relied on.
    ''' </summary>
    Public Overridable Function GetContrattoInCorso(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT TOP 1 nnr_rinnid FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & lNumcontrDaDupl & _
                     " AND nnr_statusp = 'C'"

            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Closes the contract lNumcontrDaDupl: it sets nnc_status 'X' and stores lSecoNumcontr in
    ''' nnc_newcontr. It then sets renewal nIdRin to nnr_statusp 'Z' with nnr_canonefat 0, the
    ''' status GetContrattoUltimoChiuso looks for.
    ''' </summary>
    Public Overridable Function UpdateContrattoPrec(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByVal lSecoNumcontr As Integer,
                                                    ByVal nIdRin As Integer) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "UPDATE nncontras SET nnc_status = 'X', nnc_newcontr = " & lSecoNumcontr & " " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                     "AND nnc_numcontr = " & lNumcontrDaDupl

            ' Both UPDATEs go through Execute with no connection argument, so they run one after
            ' another outside any transaction opened by SalvaContratto.
            Execute(strSQL)

            strSQL = "UPDATE nnrinnovi SET nnr_statusp = 'Z', nnr_canonefat = 0 " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                     "AND nnr_numcontr = " & lNumcontrDaDupl & " " & _
                     "AND nnr_rinnid = " & nIdRin
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns every column of the renewal with the lowest nnr_rinnid of the contract, or an empty
    ''' table if it has none.
    ''' </summary>
    Public Overridable Function GetPrimoRinnovo(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try

            strSQL = "SELECT TOP 1 * FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & lNumcontrDaDupl & _
                     " ORDER BY codditt, nnr_numcontr, nnr_rinnid"
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns only nnc_datadec1 from the contract header, not a renewal row.
    ''' </summary>
    Public Overridable Function GetPrimoRinnovo2(ByVal strDitta As String, ByVal lNumcontrDaDupl As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""


        Try
            strSQL = "SELECT nnc_datadec1 FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & lNumcontrDaDupl
            ds = Me.OpenRecordset(strSQL, , "NNCONTRAS")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds, but does not run, the query for one renewal of one contract, and returns it as text
    ''' for the caller to execute. Each result row is one nnmovctra line joined with its header,
    ''' renewal and lookup descriptions.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByVal nIdRin As Integer) As String
        Dim strSQL As String = ""


        Try
            ' The line columns get short aliases such as Riga, Codart and NoteRiga, because
            ' nnmovctra columns share the nnr_ prefix with the nnrinnovi.* columns selected in the
            ' same row.
            strSQL = "SELECT nncontras.*, nnrinnovi.*, nnmovctra.nnr_riga As Riga, nnmovctra.nnr_codart As Codart, nnmovctra.nnr_matric As Matric, " & _
                     "nnmovctra.nnr_descanf As Descanf, nnmovctra.nnr_quant As Quant, nnmovctra.nnr_canone As Canone, nnmovctra.nnr_canonef As Canonef, " & _
                     "nnmovctra.nnr_datiniz As Datiniz, nnmovctra.nnr_datdisd As Datdisd, nnmovctra.nnr_Fatturato As Fatturato, nnmovctra.nnr_codiva As Codiva, " & _
                     "nnmovctra.nnr_contocontr As Contocontr, nnmovctra.nnr_controp As Controp, nnmovctra.nnr_provv As Provv, nnmovctra.nnr_provv2 As Provv2, " & _
                     "nnmovctra.nnr_vprovv As Vprovv, nnmovctra.nnr_Vprovv2 As Vprovv2, nnmovctra.nnr_note As NoteRiga, nnmovctra.nnr_ultagg As Ultagg, " & _
                     "nnmovctra.nnr_opnome As Opnome, nnmovctra.nnr_tiporiga As Tiporiga, nnmovctra.nnr_canonean As Canonean, nnmovctra.nnr_rigapadre as Rigapadre, nnmovctra.nnr_canonefat As Canonefat, " & _
                     "nnmovctra.nnr_przcont1_1 AS PrzUn1_PrimoSc, nnmovctra.nnr_przcont2_1 AS PrzUn1_SecondoSc, " & _
                     "nnmovctra.nnr_przcont1_2 AS PrzUn2_PrimoSc, nnmovctra.nnr_przcont2_2 AS PrzUn2_SecondoSc, " & _
                     "nnmovctra.nnr_przcont1_3 AS PrzUn3_PrimoSc, nnmovctra.nnr_przcont2_3 AS PrzUn3_SecondoSc, " & _
                     "nnmovctra.nnr_przcont1_4 AS PrzUn4_PrimoSc, nnmovctra.nnr_przcont2_4 AS PrzUn4_SecondoSc,"
            ' anagra is used three times: directly for the contract's nnc_conto, and as anagra_1
            ' and anagra_2 through tb_codforn of the two tabcage joins on nnr_codcage and
            ' nnr_codcage2.
            strSQL = strSQL & " commess.co_descr1, anagra.an_descr1, anagra.an_telef, anagra.an_faxtlx, anagra.an_email, anagra.an_website, anagra.an_usaem, " & _
                     "anagra.an_contatt, anagra.an_pariva, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov, anagra.an_stato, " & _
                     "anagra.an_codfis, " & _
                     "destdiv.dd_nomdest, destdiv.dd_inddest, destdiv.dd_capdest, destdiv.dd_locdest, destdiv.dd_prodest, " & _
                     "destdiv.dd_telef, destdiv.dd_stato, " & _
                     "tabnntc.tb_desnntc, " & _
                     "tabcage.tb_descage, tabcage_1.tb_descage AS tb_descage_1, " & _
                     "anagra_1.an_conto As an_conto_1, anagra_1.an_descr1 As an_descr1_1, anagra_1.an_descr2 As an_descr2_2, " & _
                     "anagra_1.an_indir As an_indir_1, anagra_1.an_cap As an_cap_1, anagra_1.an_citta As an_citta_1, " & _
                     "anagra_1.an_prov As an_prov_1, anagra_1.an_stato As an_stato_1, anagra_1.an_faxtlx As an_faxtlx_1, " & _
                     "anagra_1.an_email As an_email_1, anagra_1.an_usaem As an_usaem_1, " & _
                     "anagra_2.an_conto As an_conto_2, anagra_2.an_descr1 As an_descr1_2, anagra_2.an_descr2 As an_descr2_3, " & _
                     "anagra_2.an_indir As an_indir_2, anagra_2.an_cap As an_cap_2, anagra_2.an_citta As an_citta_2, " & _
                     "anagra_2.an_prov As an_prov_2, anagra_2.an_stato As an_stato_2, anagra_2.an_faxtlx As an_faxtlx_2, " & _
                     "anagra_2.an_email As an_email_2, anagra_2.an_usaem As an_usaem_2, " & _
                     "tabciva.tb_desciva, tabcove.tb_descove, tabcena.tb_descena, anagca.ac_descr1, tabpaga.tb_despaga, " & _
                     "organig.og_descont + ' ' + og_descont2 As Desopabit, " & _
                     "artico.ar_note, artico.ar_descr, artico.ar_desint, artico.ar_ubicaz, artico.ar_sostit, artico.ar_flmod, artico.ar_codalt, artico.ar_gif1, artico.ar_gif2, " & _
                     "tabciva.tb_desciva, tabciva_1.tb_desciva As Desciva, anagca_1.ac_descr1 As Descontocontr, tabcove_1.tb_descove As Descove"
            ' The two INNER JOINs mean that a renewal without lines returns no rows at all, while
            ' every other join is LEFT and keeps the line when a code has no match.
            strSQL = strSQL & _
                     " FROM (((((((((((((((((((nncontras" & _
                     " INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr)" & _
                     " INNER JOIN nnmovctra ON nnrinnovi.codditt = nnmovctra.codditt AND nnrinnovi.nnr_numcontr = nnmovctra.nnr_numcontr AND nnrinnovi.nnr_rinnid = nnmovctra.nnr_rinnid)" & _
                     " LEFT JOIN commess ON nncontras.codditt = commess.codditt AND nncontras.nnc_commeca = commess.co_comme)" & _
                     " LEFT JOIN anagra ON nncontras.codditt = anagra.codditt AND nncontras.nnc_conto = anagra.an_conto)" & _
                     " LEFT JOIN destdiv ON nncontras.codditt = destdiv.codditt AND nncontras.nnc_conto = destdiv.dd_conto AND nncontras.nnc_coddest = destdiv.dd_coddest)" & _
                     " LEFT JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc)" & _
                     " LEFT JOIN tabcage ON nnrinnovi.codditt = tabcage.codditt AND nnrinnovi.nnr_codcage = tabcage.tb_codcage)" & _
                     " LEFT JOIN tabcage As tabcage_1 ON nnrinnovi.codditt = tabcage_1.codditt AND nnrinnovi.nnr_codcage2 = tabcage_1.tb_codcage)" & _
                     " LEFT JOIN anagra As anagra_1 ON tabcage.codditt = anagra_1.codditt AND tabcage.tb_codforn = anagra_1.an_conto)" & _
                     " LEFT JOIN anagra As anagra_2 ON tabcage_1.codditt = anagra_2.codditt AND tabcage_1.tb_codforn = anagra_2.an_conto)" & _
                     " LEFT JOIN tabciva ON nncontras.nnc_codiva = tabciva.tb_codciva)" & _
                     " LEFT JOIN tabcove ON nncontras.codditt = tabcove.codditt AND nncontras.nnc_controp = tabcove.tb_codcove)" & _
                     " LEFT JOIN tabcena ON nncontras.codditt = tabcena.codditt AND nncontras.nnc_codcena = tabcena.tb_codcena)" & _
                     " LEFT JOIN anagca ON nncontras.codditt = anagca.codditt AND nncontras.nnc_contocontr = anagca.ac_conto)" & _
                     " LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart)" & _
                     " LEFT JOIN tabciva As tabciva_1 ON nnmovctra.nnr_codiva = tabciva_1.tb_codciva)" & _
                     " LEFT JOIN tabcove As tabcove_1 ON nnmovctra.codditt = tabcove_1.codditt AND nnmovctra.nnr_controp = tabcove_1.tb_codcove)" & _
                     " LEFT JOIN anagca As anagca_1 ON nnmovctra.codditt = anagca_1.codditt AND nnmovctra.nnr_contocontr = anagca_1.ac_conto)" & _
                     " LEFT JOIN tabpaga ON nnrinnovi.nnr_codpaga = tabpaga.tb_codpaga)" & _
                     " LEFT JOIN organig ON nncontras.codditt = organig.codditt AND nncontras.nnc_opabit = organig.og_progr"
            ' The result is limited to renewal nIdRin and ordered by nnr_riga, so the lines come
            ' out in row order.
            strSQL = strSQL & " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nncontras.nnc_numcontr = " & lSecoNumcontr & " AND nnrinnovi.nnr_rinnid = " & nIdRin & " ORDER BY nnmovctra.nnr_riga"

            Return strSQL
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Overload that loads the lines of renewal 0.
    ''' </summary>
    Public Overridable Function RinnoviGetAnalitico(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The inner call fills ds through its ByRef parameter. Its Boolean result is ignored,
            ' and True is returned unless it throws.
            RinnoviGetAnalitico(strDitta, lSecoNumcontr, ds, 0)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the nnmovctra lines of a single renewal nRinid with the same xx_ descriptions as
    ''' GetDataApri. A custom function may take over, in which case only ds is copied back from
    ''' position 2.
    ''' </summary>
    Public Overridable Function RinnoviGetAnalitico(ByVal strDitta As String, ByVal lSecoNumcontr As Integer, ByRef ds As System.Data.DataSet, ByVal nRinid As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            Dim param As New ArrayList(New Object() {strDitta, lSecoNumcontr, ds, nRinid})
            Dim result As Object = Nothing
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, param, result) Then
                ds = CType(param(2), DataSet)
                Return CBool(result)
            End If

            strSQL = " SELECT nnmovctra.*, artico.ar_descr as xx_codart, artico2.ar_descr as xx_cartcanas, " & _
                    " tb_desciva as xx_codiva, tb_descove as xx_controp, ac_descr1 as xx_contocontr " & _
                    " FROM (((((nnmovctra LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart)" & _
                    " LEFT JOIN artico artico2 ON nnmovctra.codditt = artico2.codditt AND nnmovctra.nnr_cartcanas = artico2.ar_codart)" & _
                    " LEFT JOIN tabciva ON nnmovctra.nnr_codiva = tabciva.tb_codciva)" & _
                    " LEFT JOIN tabcove ON nnmovctra.codditt = tabcove.codditt AND nnmovctra.nnr_controp = tabcove.tb_codcove)" & _
                    " LEFT JOIN anagca ON nnmovctra.codditt = anagca.codditt AND nnmovctra.nnr_contocontr = anagca.ac_conto)" & _
                    " WHERE nnmovctra.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lSecoNumcontr & " AND nnr_rinnid = " & nRinid
            ' A new DataSet is created that holds only NNMOVCTRA. It does not add to a DataSet
            ' from GetDataApri.
            ds = Me.OpenRecordset(strSQL, , "NNMOVCTRA")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Stores strNomeDoc in nnr_pathfile of one renewal, found by company, contract and renewal id.
    ''' If no renewal matches, nothing is updated and True is still returned.
    ''' </summary>
    Public Overridable Function SalvaPath(ByVal strDitta As String, ByVal strNomeDoc As String, ByVal lNumcontr As Integer,
                                          ByVal lNumeroRinnovo As Integer) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE nnrinnovi SET nnr_pathfile = " & CLN__STD.CStrSQL(strNomeDoc) & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lNumcontr & " AND nnr_rinnid = " & lNumeroRinnovo
            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns at most one renewal with nnr_fatturato 'S'. A non-empty table means at least one
    ''' renewal of the contract is marked that way.
    ''' </summary>
    Public Overridable Function ControlloRinnoviFatt(ByVal strDitta As String, ByVal lNumcontr As Integer,
                                                     ByRef ds As System.Data.DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 nnr_rinnid FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnr_numcontr = " & lNumcontr & " AND nnr_fatturato = 'S'"
            ds = Me.OpenRecordset(strSQL, , "NNRINNOVI")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns nnc_ultagg of the contract as a Date. When the contract is not found, it returns the
    ''' default built from 01/01/1900.
    ''' </summary>
    Public Overridable Function GetTimeStampNncontras(ByVal strDitta As String, ByVal strNumContr As String) As Date
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim dDataStamp As Date

        Try
            dDataStamp = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))

            strSQL = "SELECT nnc_ultagg FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnc_numcontr = " & CLN__STD.NTSCInt(strNumContr)
            dt = OpenRecordset(strSQL)

            ' With no row, the 01/01/1900 default set above is returned unchanged.
            If dt.Rows.Count > 0 Then
                dDataStamp = CLN__STD.NTSCDate(dt.Rows(0).Item("nnc_ultagg"))
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

        Return dDataStamp
    End Function

    ''' <summary>
    ''' Replaces one value with another in column strCampo across every nncontras row of the company
    ''' that holds the old value, not just one contract, and stamps nnc_ultagg with the current
    ''' time. nTipo picks how both values are formatted. lRecords receives what Execute returns.
    ''' </summary>
    Public Overridable Function AggiornaMassivo(ByVal strDitta As String, ByRef lRecords As Integer, ByVal strCampo As String, ByVal nTipo As Integer,
                                                ByVal strVecchioValore As String, ByVal strNuovoValore As String) As Boolean
        Dim strSQL As String = ""
        Dim strValore As String = ""

        Try
            ' strCampo is concatenated as the column name in both the SET and the WHERE, so it
            ' must be an nncontras column.
            strSQL = "UPDATE nncontras SET " & strCampo & " = "

            Select Case nTipo
                Case 2 'INTEGER
                    ' The trailing comma separates the new value from the nnc_ultagg assignment
                    ' added below. Example: nTipo 2, old "5", new "7" gives SET col = 7,
                    ' nnc_ultagg = now WHERE codditt = company AND col = 5.
                    strSQL = strSQL & CLN__STD.NTSCInt(strNuovoValore) & ","
                Case 3 'LONG
                    strSQL = strSQL & CLN__STD.NTSCInt(strNuovoValore) & ","
                Case 5 'DECIMAL
                    ' Decimals are parsed with NTSCDec and then written with CDblSQL for the SQL
                    ' text.
                    strSQL = strSQL & CLN__STD.CDblSQL(CLN__STD.NTSCDec(strNuovoValore)) & ","
                Case 8 'STRING
                    strSQL = strSQL & CLN__STD.CStrSQL(strNuovoValore) & ","
            End Select

            strSQL = strSQL & " nnc_ultagg = " & CLN__STD.CDataSQL(Now) & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & strCampo & " = "

            Select Case nTipo
                Case 2 'INTEGER
                    strSQL = strSQL & CLN__STD.NTSCInt(strVecchioValore)
                Case 3 'LONG
                    strSQL = strSQL & CLN__STD.NTSCInt(strVecchioValore)
                Case 5 'DECIMAL
                    strSQL = strSQL & CLN__STD.CDblSQL(CLN__STD.NTSCDec(strVecchioValore))
                Case 8 'STRING
                    strSQL = strSQL & CLN__STD.CStrSQL(strVecchioValore)
            End Select

            ' Execute's return value is stored in lRecords, so the caller sees the count Execute
            ' reports.
            lRecords = Execute(strSQL)


            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Returns True when nnmatrics has an rl_conto row for this company, article and serial, and
    ''' False when it has none.
    ''' </summary>
    Public Overridable Function CheckEsistenzaArticoloMatricola(strDitta As String, strCodart As String, strMatric As String) As Boolean
        Dim strSQL As String = ""
        Dim dt As New DataTable

        Try
            strSQL = "SELECT rl_conto FROM nnmatrics WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND rl_codart = " &
                     CLN__STD.CStrSQL(strCodart) & " AND rl_matric = " & CLN__STD.CStrSQL(strMatric)

            dt = OpenRecordset(strSQL)

            ' Returning from inside the Try still runs the Finally block, so dt is cleared and
            ' disposed on every path.
            If dt.Rows.Count = 0 Then Return False
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear()
            dt.Dispose()
        End Try

        Return True
    End Function
End Class
