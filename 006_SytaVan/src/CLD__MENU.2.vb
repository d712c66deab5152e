' Holds the menu layer's database access. It checks an operator's login against OPERAT and reads
' an operator row. It reads and writes per-form UI configuration in uiconf, resolves an operator's
' language code, and answers the remoting lookup. Every method builds SQL text, runs it through
' the inherited OpenRecordset or Execute, and turns any exception into an NTSException via
' GestError. In uiconf a blank ' ' in the db, ditta, opnome, ruolo and tipodoc columns acts as a
' wildcard. GetGctlConfig matches either the current value or ' ', and GctlSaveConfigGrid writes '
' ' for the columns it does not personalise. Values written by the save methods are therefore
' picked up by later reads for the matching context.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Collections
Imports System.collections.specialized
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data
Imports Microsoft.Win32
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.BAS__STR
#If Not NETFULL Then
Imports System.Runtime.InteropServices
Imports Microsoft.Web.Services2
#End If

Partial Public Class CLD__MENU
    Inherits CLD__BASE

#Region "Controllo operatore"
    '-------------------------------------------------------------------------------
    Public Function CheckOperatore(ByVal strOp As String, ByVal strPwd As String, _
                                    ByRef strDb As String, ByRef strGruppo As String, ByRef nLingua As _
                                    Integer, ByRef strUserDb As String, ByRef strPwdDb As String, _
                                    ByRef nCodGruppo As Integer, ByRef strOpNomeOut As String) As Integer
        '-------------------------------------------------------------------------------
        'Function per il controllo dell' operatore 
        'ritorna: -1 se password errata
        '         -2 operatore non abilitato
        '          0 ok
        '          1 password scaduta (da rinnovare)
        '          2 password quasi scaduta (giorni di preavviso)
        '-------------------------------------------------------------------------------

        Dim strSql As String
        ' Holds the operator rows found. Only row 0 is ever examined, even when the name and the
        ' mail clause match more than one operator.
        Dim dt As New DataTable
        ' Expiry date of the password, read from OpDatscad and normalised below before the expiry
        ' checks compare it with now.
        Dim datScad As Date = Nothing

        Try

            Dim arg As Object = Nothing
            ' Packs every parameter in declaration order so a custom implementation can change
            ' them. Indexes 2 to 8 line up with the ByRef outputs read back below.
            Dim rgs As New System.Collections.ArrayList(New Object() {strOp, strPwd, strDb, strGruppo, nLingua, _
                            strUserDb, strPwdDb, nCodGruppo, strOpNomeOut})
            ' When a custom function handles the call, the database checks are skipped. The
            ' outputs come back from the argument list, and arg is converted into the return code.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), rgs, arg) Then
                strDb = NTSCStr(rgs.Item(2))
                strGruppo = NTSCStr(rgs.Item(3))
                nLingua = NTSCInt(rgs.Item(4))
                strUserDb = NTSCStr(rgs.Item(5))
                strPwdDb = NTSCStr(rgs.Item(6))
                nCodGruppo = NTSCInt(rgs.Item(7))
                strOpNomeOut = NTSCStr(rgs.Item(8))
                Return NTSCInt(arg)
            End If


            ' Matches the operator either by opNome or by opSumail. The mail match counts only
            ' when opSutipouser is not 'N'. strOp goes through CStrSQL in both places.
            strSql = "SELECT opNome, OpPasswd, OpAbil, OpDatscad, OpAzienda, OpRuolo, OpCodling, OpLoginsql, OpPasssql," & _
                    "OpGruppo, OpSulimiti FROM OPERAT WHERE opNome = " & _
                    CStrSQL(strOp) & " OR (opSumail = " & CStrSQL(strOp) & " AND opSutipouser <> 'N')"

            ' Reads from the company database (DBAZI) into a table named TABANAZ. Only the first
            ' table of the returned DataSet is kept.
            dt = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "TABANAZ").Tables(0)

            ' An unknown operator gets the same -1 as a wrong password, so callers cannot tell the
            ' two cases apart.
            If dt.Rows.Count = 0 Then Return -1

            'verifica se la password deve essere complessa. Se lo è verifico anche il case
            If GetSettingBus("OPZIONI", ".", ".", "PwdComplessa", "0", " ", "0") Then
                ' When the PwdComplessa option is set, the stored password must match exactly,
                ' including case. Otherwise both sides are upper-cased, so "Abc" and "ABC" are
                ' accepted as the same password.
                If dt.Rows(0)("OpPasswd").ToString <> strPwd Then Return -1
            Else
                If dt.Rows(0)("OpPasswd").ToString.ToUpper <> strPwd.ToUpper Then Return -1
            End If

            'Verifica che l'utente non abbia limiti
            If IsBis() Then
                ' This check runs only when IsBis() is true. A user whose OpSulimiti is 'S' is
                ' then rejected with -1, exactly like a bad password.
                If NTSCStr(dt.Rows(0)("OpSulimiti")).ToUpper = "S" Then Return -1

            End If

            ' The canonical opNome is copied out before any status check. Return codes -2, 1 and 2
            ' therefore still report which operator matched, even when the lookup used the mail
            ' address.
            strOpNomeOut = NTSCStr(dt.Rows(0)("opNome"))
            datScad = NTSCDate(dt.Rows(0)("OpDatscad"))
            ' A stored date equal to 01/01/1900 is treated as "no expiry" and becomes 31/12/2099.
            ' That keeps it out of both expiry windows below.
            If datScad = NTSCDate(IntSetDate("01/01/1900")) Then datScad = NTSCDate(IntSetDate("31/12/2099"))

            'operatore abilitato?
            If dt.Rows(0)("OpAbil").ToString.ToUpper <> "S" Then Return -2
            'data scadenza password è minore di oggi?
            If datScad < Date.Now Then Return 1
            'quasi scaduta: scade entro i 15 giorni di preavviso
            If datScad < Date.Now.AddDays(15) Then Return 2

            ' The outputs from here on are filled only on the success path. On -2, 1 or 2 the
            ' caller's values for strDb, nLingua, nCodGruppo and strGruppo stay as they were
            ' passed in. The order matters: the enabled check comes before the expiry checks. An
            ' expiry 10 days from now returns 2, while one 20 days away goes on to return 0.
            strDb = dt.Rows(0)("OpAzienda").ToString
            nLingua = NTSCInt(dt.Rows(0)("OpCodling").ToString)
            nCodGruppo = NTSCInt(dt.Rows(0)("OpGruppo"))
            ' Group code 0 maps to the fixed group name "Amministratori". Any other code takes
            ' OpRuolo with a trailing space appended.
            If NTSCInt(dt.Rows(0)("OpGruppo")) = 0 Then
                strGruppo = "Amministratori"

            Else
                'estraggo il gruppo
                strGruppo = dt.Rows(0)("OpRuolo").ToString & " "
            End If

            Return 0

        Catch objEx As Exception
            ' Converts any failure into an NTSException built by GestError, so the caller never
            ' receives one of the numeric return codes after an error.
            Throw New NTSException(GestError(objEx, Me, , oApp.InfoError))
        End Try

    End Function


    '--------------------------------------------------------------------
    'da usarsi solamente per il salvataggio del nuovo operatore
    Public Function RitornaDatiNuovoOperatore(ByVal strOpNome As String, _
                                             ByRef dttTmp As System.Data.DataTable) As Boolean
        '--------------------------------------------------------------------
        ' Gruppo:        Client Desktop
        ' Ambiente:      Client Desktop
        ' Descrizione:   da usarsi solamente per il salvataggio del nuovo operatore
        ' Input:         strOpNome
        ' Parametri:     strSql,DtTmp As DataTable
        ' Output:        True/False

        Dim strSql As String
        ' Used when saving a new operator, to see whether a row with that name already exists.
        ' True means dttTmp holds the matching OPERAT row or rows.
        Try

            strSql = "SELECT * FROM OPERAT WHERE OpNome = " & CStrSQL(strOpNome)
            ' This OpenRecordset overload, with only the SQL, is assigned straight to the
            ' DataTable. No database type or table name is passed.
            dttTmp = Me.OpenRecordset(strSql)

            If dttTmp.Rows.Count = 0 Then
                ' On no match the table is cleared and disposed before returning False. The caller
                ' gets back a reference to that disposed table, so on False it should use the
                ' return value only, not the table.
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                Return True
            End If

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, , oApp.InfoError))

        End Try

    End Function

#End Region


#Region "ManageGctlConfig"
    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' Legge dal database la configurazione estesa
    ''' </summary>
    ''' <param name="strChild">Linea di stile</param>
    ''' <param name="strForm">Percorso form</param>
    ''' <param name="bNoRecordUiconf">Restituisce se ho trovato o meno la linea
    ''' (se la linea non c'è ad esempio va inserita con i valori di default)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-------------------------------------------------------------------------------
    Public Function GetGctlControlExtended(ByVal strChild As _
                String, ByVal strForm As String, ByRef bNoRecordUiconf As Boolean) _
                As System.Data.DataTable
        '-------------------------------------------------------------------------------
        Dim strSql As String = ""
        Dim dtTemp As New System.Data.DataTable
        ' This runs in two phases. A single-row probe decides whether the form and child have any
        ' non-F2 configuration at all, and only then are the EXT rows read.
        Try

            'Leggo un record di prova 
            bNoRecordUiconf = True
            ' Rows whose property starts with F2 do not count for the probe. A form that has only
            ' F2 settings therefore still reports that no record exists. Quotes in strChild and
            ' strForm are doubled before being embedded.
            strSql = "SELECT TOP 1 ui_form FROM uiconf WHERE not (ui_nomprop like 'F2%') and ui_child = '" & _
                        Replace(strChild, "'", "''") & "' AND ui_form = '" & Replace(strForm, "'", "''") & "' "
            dtTemp = Me.OpenRecordset(strSql)
            ' On no match the probe's empty table is returned with bNoRecordUiconf left True. That
            ' tells the caller defaults still have to be written.
            If dtTemp.Rows.Count = 0 Then Return dtTemp

            bNoRecordUiconf = False
            ' The EXT rows come back in ui_progr order. Callers get them in their stored sequence,
            ' not in insertion order.
            strSql = "SELECT * FROM uiconf WHERE ui_nomprop = 'EXT' and ui_child = '" & _
                        Replace(strChild, "'", "''") & "' AND ui_form = '" & Replace(strForm, "'", "''") & "' ORDER BY ui_progr"
            dtTemp = Me.OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "UICONFEXT").Tables(0)
            Return dtTemp

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, , oApp.InfoError))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' Legge l'intera configurazione per la ditta, child,form. In output un datatable 
    ''' </summary>
    ''' <param name="strDitta">ditta</param>
    ''' <param name="strChild">Stile di linea</param>
    ''' <param name="strForm">Form di appartenenza</param>
    ''' <param name="nLingua">Lingua</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-------------------------------------------------------------------------------
    Public Function GetGctlConfig(ByVal strDitta As String, ByVal strChild As _
                String, ByVal strForm As String, ByVal strTipoDoc As String, ByVal nLingua As Integer) As System.Data.DataTable
        '-------------------------------------------------------------------------------
        Dim strSql As String = ""
        Dim dtTemp As New System.Data.DataTable
        ' Returns every non-EXT setting for the child, form and language. The filters narrow it to
        ' the given company, the current database, the current user, the current group and the
        ' given document type. Each of those also accepts the blank ' ' wildcard.
        Try
            ' ui_gridcol is lowered in both the select list and the sort. Column names therefore
            ' compare the same no matter how they were stored; GctlSaveConfigGrid also writes them
            ' in lower case.
            strSql = "SELECT ui_ctrltype, ui_ctrlname, lower(ui_gridcol) as ui_gridcol, " & _
                        "ui_comboitem, ui_nomprop,  ui_valprop, ui_usascript, ui_script, " & _
                        "ui_parent, ui_tipodoc, ui_opnome, ui_ruolo FROM uiconf " & _
                        "WHERE ui_nomprop <> 'EXT' and" & _
                        " ui_child = '" & Replace(strChild, "'", "''") & "' AND " & _
                        "ui_form = '" & Replace(strForm, "'", "''") & "' AND ui_codling = " & nLingua & _
                        " And (ui_ditta = '" & Replace(strDitta, "'", "''") & "' OR ui_ditta = ' ') AND " & _
                        " (ui_db = '" & Replace(oApp.Db.Nome, "'", "''") & "' OR ui_db = ' ') AND" & _
                        " (ui_opnome = '" & Replace(oApp.User.Nome, "'", "''") & "' OR ui_opnome = ' ') AND" & _
                        " (ui_ruolo = '" & Replace(oApp.User.Gruppo, "'", "''") & "' OR ui_ruolo = ' ') AND" & _
                        " (ui_tipodoc = '" & Replace(IIf(strTipoDoc = "", " ", strTipoDoc).ToString, "'", "''") & "' OR ui_tipodoc = ' ') " & _
                        "ORDER BY ui_ctrltype ASC, ui_ctrlname ASC, lower(ui_gridcol) " & _
                        "ASC, ui_comboitem ASC, ui_nomprop DESC, ui_tipodoc DESC , " & _
                        "ui_opnome DESC , ui_ruolo DESC , ui_ditta DESC , ui_db DESC"

            dtTemp = Me.OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "UICONF").Tables(0)
            Return dtTemp

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, , oApp.InfoError))
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' Scrittura veloce su UICONF
    ''' </summary>
    ''' <param name="dttUiconf">uiconf letto dal backend</param>
    ''' <returns>Vero se esito è andato a buon fine</returns>
    ''' <remarks></remarks>
    '-------------------------------------------------------------------------------
    Public Function GctlSaveFastvis(ByRef dttUiconf As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSql As String = ""
        Dim nRow As Integer = 0
        ' Writes each row as a delete followed by an insert on the full key. Running it twice with
        ' the same rows leaves one copy of each row, not duplicates. An empty table writes nothing
        ' and returns True.
        Try

            Dim row As DataRow
            For Each row In dttUiconf.Rows
                ' The WHERE clause repeats every key column of the row, from ui_db through
                ' ui_nomprop. Only an exact match is replaced; rows that differ in any key column,
                ' such as language or user, are left alone. ui_codling is inserted unquoted as a
                ' number.
                strSql = "DELETE FROM uiconf WHERE ui_db = " & CStrSQL(row("ui_db")) & _
                            " AND ui_ditta = " & CStrSQL(row("ui_ditta")) & _
                            " AND ui_tipodoc = " & CStrSQL(row("ui_tipodoc")) & _
                            " AND ui_child = " & CStrSQL(row("ui_child")) & _
                            " AND ui_form = " & CStrSQL(row("ui_form")) & _
                            " AND ui_opnome = " & CStrSQL(row("ui_opnome")) & _
                            " AND ui_ruolo = " & CStrSQL(row("ui_ruolo")) & _
                            " AND ui_codling = " & row("ui_codling").ToString & _
                            " AND ui_ctrltype = " & CStrSQL(row("ui_ctrltype")) & _
                            " AND ui_ctrlname = " & CStrSQL(row("ui_ctrlname")) & _
                            " AND ui_gridcol = " & CStrSQL(row("ui_gridcol")) & _
                            " AND ui_comboitem = " & CStrSQL(row("ui_comboitem")) & _
                            " AND ui_nomprop = " & CStrSQL(row("ui_nomprop"))
                ' No transaction is opened here. If the insert that follows fails, the delete for
                ' that row has already been executed, and rows from earlier iterations stay
                ' written.
                nRow = Me.Execute(strSql)

                strSql = "INSERT INTO uiconf (ui_db, ui_ditta, ui_tipodoc, ui_child, ui_form, " & _
                        " ui_opnome, ui_ruolo, ui_codling,ui_ctrltype, ui_ctrlname, ui_gridcol, " & _
                        " ui_comboitem, ui_nomprop, ui_valprop, ui_usascript, ui_script, ui_parent) " & _
                        " VALUES (" & CStrSQL(row("ui_db")) & ", " & CStrSQL(row("ui_ditta")) & ", " & _
                        CStrSQL(row("ui_tipodoc")) & ", " & CStrSQL(row("ui_child")) & ", " & _
                        CStrSQL(row("ui_form")) & ", " & CStrSQL(row("ui_opnome")) & ", " & _
                        CStrSQL(row("ui_ruolo")) & ", " & _
                        NTSCStr(row("ui_codling")) & ", " & CStrSQL(row("ui_ctrltype")) & ", " & _
                        CStrSQL(row("ui_ctrlname")) & ", " & CStrSQL(row("ui_gridcol")) & ", " & _
                        CStrSQL(row("ui_comboitem")) & ", " & CStrSQL(row("ui_nomprop")) & ", " & _
                        CStrSQL(row("ui_valprop")) & ", " & CStrSQL(row("ui_usascript")) & ", " & _
                        CStrSQL(row("ui_script")) & ", " & CStrSQL(row("ui_parent")) & ")"
                nRow = Me.Execute(strSql)

            Next

            Return True
        Catch objEx As Exception
            ' Unlike most methods in this class, this one passes the last SQL text to GestError,
            ' so the error report shows the statement that failed.
            Throw New NTSException(GestError(objEx, Me, strSql, oApp.InfoError))
        End Try

    End Function


    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' Scrive sulla tabella UICONF
    ''' </summary>
    ''' <param name="dttIn"></param>
    ''' <param name="strChild"></param>
    ''' <param name="strForm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-------------------------------------------------------------------------------
    Public Function GctlSaveConfigGrid(ByRef dttIn As DataTable, ByVal strChild As String, _
                ByVal strForm As String, ByVal strTipodoc As String, ByVal strParents As String) As Boolean
        '-------------------------------------------------------------------------------
        Dim strSql As String = ""
        Dim nRow As Integer = 0
        Dim bAnaz As Boolean = True
        Dim nProgr As Integer = 0
        Try
            ' The first row decides how the whole batch is handled: a GROUPBOX_ property, one of
            ' the four F2 layout properties, or anything else. An empty input does nothing.
            If dttIn.Rows.Count = 0 Then Return True

            ' bAnaz is False when the first property is F2HEIGHT, F2WIDTH, F2VISMEN or F2SORT, and
            ' True for any other property.
            bAnaz = Not (dttIn.Rows(0)("ui_nomprop").ToString = "F2HEIGHT" Or dttIn.Rows(0)("ui_nomprop").ToString = "F2WIDTH" Or dttIn.Rows(0)("ui_nomprop").ToString = "F2VISMEN" Or dttIn.Rows(0)("ui_nomprop").ToString = "F2SORT")


            ' nProgr is still 0 here, so this reads the first row. GROUPBOX_ settings are stored
            ' with the ' ' user and so apply to everyone; all other settings are scoped to the
            ' current user.
            strSql = "DELETE FROM " & _
                    "uiconf WHERE ui_child = " & CStrSQL(strChild) & " AND " & _
                    "ui_form = " & CStrSQL(strForm) & " AND " & _
                    "ui_tipodoc = " & CStrSQL(strTipodoc) & " AND " & _
                    "ui_opnome = " & CStrSQL(IIf(dttIn.Rows(nProgr)("ui_nomprop").ToString.IndexOf("GROUPBOX_") > -1, " ", oApp.User.Nome).ToString) & " AND " & _
                    "ui_ctrlname = " & CStrSQL(dttIn.Rows(0)("ui_ctrlname").ToString)


            ' The clean-up scope depends on the mode. GROUPBOX_ removes only that one property.
            ' Other properties remove all of the user's non-F2 rows for the control. F2 mode
            ' removes F2HEIGHT, F2SORT and F2VISMEN. F2WIDTH is left for the per-column deletes in
            ' the loop.
            If dttIn.Rows(0)("ui_nomprop").ToString.IndexOf("GROUPBOX_") > -1 Then
                strSql &= " AND ui_nomprop = " & CStrSQL(dttIn.Rows(0)("ui_nomprop").ToString)
            Else
                If bAnaz Then
                    strSql &= " AND ui_nomprop <> 'F2HEIGHT' AND ui_nomprop <> 'F2WIDTH' AND ui_nomprop <> 'F2SORT' AND ui_nomprop <> 'F2VISMEN'"
                Else
                    strSql &= " AND (ui_nomprop = 'F2HEIGHT' OR ui_nomprop = 'F2SORT' OR ui_nomprop = 'F2VISMEN')"
                End If
            End If
            nRow = Me.Execute(strSql)
            ' A GROUPBOX_ row whose value is "*" only clears the stored setting and inserts
            ' nothing.
            If (dttIn.Rows(0)("ui_nomprop").ToString.IndexOf("GROUPBOX_") > -1 And dttIn.Rows(0)("ui_valprop").ToString = "*") Then Return True

            For nProgr = 0 To dttIn.Rows.Count - 1
                ' Each F2WIDTH row deletes only its own column's width before inserting it. For
                ' example, a batch holding widths for columns "a" and "b" replaces exactly those
                ' two and keeps the widths of other columns.
                If dttIn.Rows(nProgr)("ui_nomprop").ToString = "F2WIDTH" Then
                    strSql = "DELETE FROM " & _
                                "uiconf WHERE ui_child = " & CStrSQL(strChild) & " AND " & _
                                "ui_form = " & CStrSQL(strForm) & " AND " & _
                                "ui_tipodoc = " & CStrSQL(strTipodoc) & " AND " & _
                                "ui_opnome = " & CStrSQL(oApp.User.Nome).ToString & " AND " & _
                                "ui_ctrlname = " & CStrSQL(dttIn.Rows(0)("ui_ctrlname").ToString) & " AND " & _
                                "ui_nomprop = 'F2WIDTH' AND " & _
                                "ui_gridcol = " & CStrSQL(dttIn.Rows(nProgr)("ui_gridcol").ToString).ToLower
                    nRow = Me.Execute(strSql)
                End If


                ' Rows are written with blank ' ' for ui_db, ui_ditta and ui_ruolo, language 0,
                ' combo item '.', ui_usascript 'N', a blank ui_script and strParents as the
                ' parent. An empty strTipodoc is stored as ' '. Because ' ' is the wildcard,
                ' GetGctlConfig returns these rows in any company and database.
                strSql = "INSERT INTO uiconf (" & _
                        "ui_db, ui_ditta, ui_child, ui_form, ui_tipodoc, ui_ruolo, ui_opnome, " & _
                        "ui_codling, ui_ctrltype, ui_ctrlname, ui_gridcol, ui_comboitem, " & _
                        "ui_nomprop, ui_valprop, ui_usascript, ui_script, ui_parent) VALUES (" & _
                        "' ', ' ', " & _
                        CStrSQL(strChild) & ", " & _
                        CStrSQL(strForm) & ", " & _
                        CStrSQL(IIf(strTipodoc = "", " ", strTipodoc).ToString) & ", " & _
                        "' ', " & _
                        CStrSQL(IIf(dttIn.Rows(nProgr)("ui_nomprop").ToString.IndexOf("GROUPBOX_") > -1, " ", oApp.User.Nome).ToString) & ", " & _
                        "0, " & _
                        CStrSQL(dttIn.Rows(nProgr)("ui_ctrlType").ToString) & ", " & _
                        CStrSQL(dttIn.Rows(nProgr)("ui_ctrlname").ToString) & ", " & _
                        CStrSQL(dttIn.Rows(nProgr)("ui_gridcol").ToString).ToLower & ", " & _
                        "'.', " & _
                        CStrSQL(dttIn.Rows(nProgr)("ui_nomprop").ToString) & ", " & _
                        CStrSQL(dttIn.Rows(nProgr)("ui_valprop").ToString) & ", " & _
                        "'N', " & _
                        "' ', " & _
                        CStrSQL(strParents) & ")"

                nRow = Me.Execute(strSql)
            Next
            Return True
        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, , oApp.InfoError))
        End Try

    End Function

#End Region
#Region "Funzioni di conversione"
    ''' <summary>
    ''' Resolves an operator's language code to a description and a culture name. It always returns
    ''' True or throws.
    ''' </summary>
    Public Function LeggiLinguaOperatore(ByVal nCodling As Integer, ByRef strDesling As String, ByRef strVbLing As String) As Boolean
        'Leggo il codice lingua dell'operatore
        Dim strSql As String
        Dim dsTab As DataSet
        Try
            ' Code 0 short-circuits to Italiano and it-IT without a query. A code missing from
            ' tabling falls back to the same pair, so the outputs are filled in every case.
            If nCodling = 0 Then
                strDesling = "Italiano"
                strVbLing = "it-IT"
                Return True
            End If
            strSql = "SELECT * FROM tabling WHERE tb_codling = " & nCodling
            dsTab = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "TABLING", Nothing)
            If dsTab.Tables("TABLING").Rows.Count = 0 Then
                strDesling = "Italiano"
                strVbLing = "it-IT"
            Else
                strDesling = dsTab.Tables("TABLING").Rows(0).Item("tb_desling").ToString
                strVbLing = dsTab.Tables("TABLING").Rows(0).Item("tb_vbname").ToString
            End If

            'Chiudo ds
            dsTab.Tables.Clear()
            dsTab.Dispose()
            Return True
        Catch Objex As Exception
            Throw New NTSException(GestError(Objex, Me, , oApp.InfoError))
        End Try
    End Function

#End Region

#Region " Utilities varie"

    '----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Verifica se la dll è in remoting e se lo è ritorna server e porta
    ''' </summary>
    ''' <param name="strNomeDll">Nome della DLL corrente</param>
    ''' <param name="strPcName">Nome del pc che fa la chiamata</param>
    ''' <param name="strRemoteServer">Nome del server che hosta la dll (ritornato dalla funzione)</param>
    ''' <param name="strRemotePort">Porta in cui è ospitata (ritornato dalla funzione)</param>
    ''' <returns>Vero/Falso per determinare se è o meno in remoting</returns>
    ''' <remarks>
    ''' </remarks>
    '----------------------------------------------------------------------------------------------
    Public Function Remoting(ByVal strNomeDll As String, ByVal strPcName As String, _
                ByRef strRemoteServer As String, ByRef strRemotePort As String) As Boolean
        '----------------------------------------------------------------------------------------------
        Dim strSql As String = ""
        ' Always reports that the DLL is not remoted, with an empty server and port "0", whatever
        ' the name and PC passed in. Callers therefore take the local path.
        Try
            strRemoteServer = ""
            strRemotePort = "0"
            Return False
        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strSql, oApp.InfoError))
        End Try

    End Function

#End Region


End Class
