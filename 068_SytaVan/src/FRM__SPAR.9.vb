' Builds a SQL statement from the PARSTAG row at dcSpar.Position and the form's filter controls,
' then passes it to oCleSpar.Esegui and reports the affected-record count. Elabora first checks
' the input: the query name, the two relation strings, the row's report and SQL columns, then up
' to fifteen search fields and five sort fields. Fields whose type code is 11 may only use LIKE,
' IS NULL or IS NOT NULL. All checks and the CreateQuerySql call read the same row through
' dcSpar.Position again and again, so the current row must not move while the method runs.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports RTF = System.Windows.Forms.RichTextBox

Imports SytaVan.CLN__STD
Imports SytaVan.CLDP__STD
Imports SytaVan.CLDP__ASP
Imports SytaVan.CLN__MESSAGGI
Imports SytaVan.CLDN__MESSAGGI
Imports SytaVan.CLE__APP.Risultato
Imports SytaVan.ERPNErrori
Imports SytaVan.TOOLCelle
Imports SytaVan.CLE__LOG
Imports SytaVan.CLDE__FORM
Imports SytaVan.CLN__PWD
Imports SytaVan.CLN__STR
Imports SytaVan.FRM__SPAR
Imports SytaVan.CLE__DATA
Imports SytaVan.TOOL
Imports SytaVan.CLN__ET

#End Region

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

#Region " Code "

    '---------------------------------------------------------------------------------------
    ' Procedure : Elabora
    ' DateTime  : 05/12/2007 09.06
    ' Purpose   : definisce la query finale da lanciare
    '---------------------------------------------------------------------------------------
    Public Overridable Sub Elabora()

        ' Loop counter shared by the search-field loop and the sort-field loop. Each loop restarts
        ' it at 1.
        Dim nConta As Integer = 0
        ' Starts at 0 and is given to Esegui. Its value after the call is appended to the
        ' completion message.
        Dim nCountRecAff As Integer = 0
        ' Indices 1 to 15 hold the SelectedValue of cbPz_Op1..cbPz_Op15. Index 0 and index 16 are
        ' not filled here.
        Dim Oprel(16) As String
        ' Indices 1 to 5 hold the SelectedValue of cbPz_Ops1..cbPz_Ops5. Indices 0 and 6 are not
        ' filled here.
        Dim OpSinglerel(6) As String

        Dim strSQLSQL As String = ""
        Dim strOprel As String = ""
        Dim strOprel2 As String = ""

        ' Holds the upper-cased operator under test, so "like" and "Like" both match "LIKE".
        Dim OpKeyField As String

        ' Every Exit Sub below still runs the Finally block. Because of this, the cursor reset and
        ' the toolbar re-enable happen on each early return as well as after an exception.
        Try

            ' Runs before any control text is read, so the checks below see the controls after
            ' this call.
            Me.ValidaLastControl()
            '---
            Me.tlbCambioDitta.Enabled = False
            '---
            If CType(cbParstag, DevExpress.XtraEditors.TextEdit).Text = "" Then
                ' Without a selected query name nothing is built. This exit shows no message.
                Exit Sub
            End If
            ' An empty PARSTAG table means there is no row for dcSpar.Position to index, so the
            ' method stops before any Rows(...) access.
            If dsSpar.Tables("PARSTAG").Rows.Count = 0 Then
                Exit Sub
            End If
            '---
            If oCleSpar.ControllaCoerenzaWhere(CType(edPz_strOprel, DevExpress.XtraEditors.TextEdit).Text) = False Then
                ' The first relation text is checked with ControllaCoerenzaWhere. A False result
                ' ends the method; Elabora adds no message of its own.
                Exit Sub
            End If
            '---
            If oCleSpar.ControllaCoerenzaWhere(CType(edPz_strOprel2, DevExpress.XtraEditors.TextEdit).Text) = False Then
                ' The same check is applied to the second relation text, again with a silent exit
                ' on False.
                Exit Sub
            End If
            '---
            If (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt")) = "" Or _
                dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt") Is System.DBNull.Value) _
                And (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql")) = "" Or _
                     dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql") Is System.DBNull.Value) Then
                ' Exits only when both Pz_Nomrpt and Pz_Sqlsql are empty or DBNull. A row with
                ' only one of them filled passes this test, and the branch further down decides
                ' what happens next.
                Exit Sub
            End If
            '----------------------------------------------------------------------------
            'campi di ricerca
            If oCleSpar.ControllaValoreCampo( _
            CType(cbParstag, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op10, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam10, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val10, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op15, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam15, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val15, DevExpress.XtraEditors.TextEdit).Text _
        ) = False Then
                ' The search-field check gets the query name, then operators 1-10, descriptions
                ' 1-10, values 1-10, and finally the operator, description and value groups for
                ' fields 11-15. That order must match ControllaValoreCampo's parameter list.
                Exit Sub
            End If
            '----------------------------------------------------------------------------
            'campi ordine
            If oCleSpar.ControllaValoreCampoS( _
            CType(cbParstag, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals5, DevExpress.XtraEditors.TextEdit).Text _
        ) = False Then
                ' The order check receives the query name and the five sort operator, description
                ' and value controls.
                Exit Sub
            End If
            '-------------------------
            Oprel(1) = cbPz_Op1.SelectedValue
            ' These are the same fifteen combo boxes checked above. Here SelectedValue is read,
            ' while CreateQuerySql later receives SelectedIndex and Text from the same controls.
            Oprel(2) = cbPz_Op2.SelectedValue
            Oprel(3) = cbPz_Op3.SelectedValue
            Oprel(4) = cbPz_Op4.SelectedValue
            Oprel(5) = cbPz_Op5.SelectedValue
            Oprel(6) = cbPz_Op6.SelectedValue
            Oprel(7) = cbPz_Op7.SelectedValue
            Oprel(8) = cbPz_Op8.SelectedValue
            Oprel(9) = cbPz_Op9.SelectedValue
            Oprel(10) = cbPz_Op10.SelectedValue
            Oprel(11) = cbPz_Op11.SelectedValue
            Oprel(12) = cbPz_Op12.SelectedValue
            Oprel(13) = cbPz_Op13.SelectedValue
            Oprel(14) = cbPz_Op14.SelectedValue
            Oprel(15) = cbPz_Op15.SelectedValue

            ' The field number builds the column name. For example, nConta = 3 reads column
            ' "Pz_Tipo3" and pairs it with Oprel(3), the operator of cbPz_Op3.
            For nConta = 1 To 15 'solo per i primi 15 campi
                ' Only fields whose stored type code is 11 are restricted. The message below calls
                ' such a field 'Memo'. Every other type code accepts any operator at this stage.
                If (NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo" & nConta.ToString)) = 11) Then
                    OpKeyField = Oprel(nConta).ToUpper
                    ' An operator is rejected only when it differs from all three allowed values.
                    ' For example, "=" on a type-11 field fails all three tests and stops the run,
                    ' while "is null" becomes "IS NULL" and passes.
                    If OpKeyField <> "LIKE" And OpKeyField <> "IS NULL" And OpKeyField <> "IS NOT NULL" Then
                        ' The field number is put between pipe characters inside the default text
                        ' given to oApp.Tr along with a numeric key.
                        oApp.MsgBoxInfo(oApp.Tr(Me, _
                                                129271272470118608, _
                                                "Attenzione!" & vbCrLf & _
                                                "Il campo '|" & nConta.ToString & "|' è di tipo 'Memo'." & vbCrLf & _
                                                "L'operatore selezionato può SOLO essere:" & vbCrLf & _
                                                " . Like" & vbCrLf & _
                                                " . IS NULL" & vbCrLf & _
                                                " . IS NOT NULL"))
                        ' The first offending field ends the method, so fields after it are not
                        ' checked and no SQL is built.
                        Exit Sub
                    End If
                End If
            Next nConta

            ' These are the sort-field operators, checked against Pz_Tipos1..Pz_Tipos5 in the same
            ' way as the search fields.
            OpSinglerel(1) = cbPz_Ops1.SelectedValue
            OpSinglerel(2) = cbPz_Ops2.SelectedValue
            OpSinglerel(3) = cbPz_Ops3.SelectedValue
            OpSinglerel(4) = cbPz_Ops4.SelectedValue
            OpSinglerel(5) = cbPz_Ops5.SelectedValue

            '-------------------------
            For nConta = 1 To 5 'solo per i primi 5 campi
                ' For example, nConta = 2 reads "Pz_Tipos2" and pairs it with OpSinglerel(2), the
                ' operator of cbPz_Ops2.
                If (NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos" & nConta.ToString)) = 11) Then
                    OpKeyField = OpSinglerel(nConta).ToUpper
                    ' Applies the same rule of LIKE, IS NULL or IS NOT NULL to sort fields whose
                    ' type code is 11.
                    If OpKeyField <> "LIKE" And OpKeyField <> "IS NULL" And OpKeyField <> "IS NOT NULL" Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, _
                                                130450475222738669, _
                                                "Attenzione!" & vbCrLf & _
                                                "Il campo '|" & nConta.ToString & "|' è di tipo 'Memo'." & vbCrLf & _
                                                "L'operatore selezionato può SOLO essere:" & vbCrLf & _
                                                " . Like" & vbCrLf & _
                                                " . IS NULL" & vbCrLf & _
                                                " . IS NOT NULL"))
                        ' Ends the run at the first invalid sort operator; no query is built or
                        ' executed.
                        Exit Sub
                    End If
                End If
            Next nConta

            '-------------------------
            '--- Oper e Relaz tra le clausole ---
            '--- (Solo se presente "Pz_Sqlsql") ---
            If (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt")) = "" Or _
                dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt") Is System.DBNull.Value) Then
                ' This branch is taken when there is no report name. The earlier exit guarantees
                ' Pz_Sqlsql is not empty here.
                strSQLSQL = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql"))
                ' A DBNull relation column becomes an empty string and is passed on as "" rather
                ' than as a null value.
                If dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel") IsNot System.DBNull.Value Then
                    strOprel = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel"))
                Else
                    strOprel = ""
                End If
                If dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel2") IsNot System.DBNull.Value Then
                    strOprel2 = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel2"))
                Else
                    strOprel2 = ""
                End If
            Else
                ' When a report name is present, Pz_Sqlsql is still required. For example,
                ' Pz_Nomrpt = "X" with an empty Pz_Sqlsql passes the first guard but stops here.
                ' As a result, no path reaches CreateQuerySql without SQL text.
                If (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql")) = "" Or _
                    dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql") Is System.DBNull.Value) Then
                    Exit Sub
                End If
                ' This branch fills strSQLSQL, strOprel and strOprel2 the same way as the branch
                ' with no report name.
                strSQLSQL = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql"))
                If dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel") IsNot System.DBNull.Value Then
                    strOprel = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel"))
                Else
                    strOprel = ""
                End If
                If dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel2") IsNot System.DBNull.Value Then
                    strOprel2 = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_strOprel2"))
                Else
                    strOprel2 = ""
                End If
            End If

            ' The wait cursor is set only after every validation has passed. The Finally block
            ' restores the default cursor.
            Me.Cursor = Cursors.WaitCursor
            ' strSQLSQL is loaded from Pz_Sqlsql again just before the call, so the first argument
            ' is always the row's stored SQL text, whichever branch ran above.
            strSQLSQL = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql"))
            ' Arguments are positional and grouped. First come the SQL text, the two relations,
            ' Pz_Sqlsql again, Pz_maintab and Pz_Nomrpt. Then, for fields 1-10, come operator
            ' indices, descriptions, values, type codes, columns and operator texts. The same six
            ' groups follow for fields 11-15, and then for sort fields 1-5. Any new field must be
            ' inserted in its matching slot of every group.
            strSQLSQL = oCleSpar.CreateQuerySql( _
            strSQLSQL, _
            strOprel, strOprel2, _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_maintab")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt")), _
            NTSCInt(CType(cbPz_Op1, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op2, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op3, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op4, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op5, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op6, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op7, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op8, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op9, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op10, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            CType(edPz_Descam1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam10, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val10, DevExpress.XtraEditors.TextEdit).Text, _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo1")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo2")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo3")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo4")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo5")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo6")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo7")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo8")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo9")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo10")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column1")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column2")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column3")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column4")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column5")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column6")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column7")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column8")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column9")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column10")), _
            CType(cbPz_Op1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op6, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op7, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op8, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op9, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op10, DevExpress.XtraEditors.TextEdit).Text, _
            NTSCInt(CType(cbPz_Op11, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op12, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op13, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op14, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Op15, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            CType(edPz_Descam11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descam15, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Val15, DevExpress.XtraEditors.TextEdit).Text, _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo11")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo12")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo13")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo14")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo15")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column11")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column12")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column13")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column14")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column15")), _
            CType(cbPz_Op11, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op12, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op13, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op14, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Op15, DevExpress.XtraEditors.TextEdit).Text, _
            NTSCInt(CType(cbPz_Ops1, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Ops2, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Ops3, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Ops4, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            NTSCInt(CType(cbPz_Ops5, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex), _
            CType(edPz_Descams1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Descams5, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(edPz_Vals5, DevExpress.XtraEditors.TextEdit).Text, _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos1")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos2")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos3")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos4")), _
            NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipos5")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Columns1")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Columns2")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Columns3")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Columns4")), _
            NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Columns5")), _
            CType(cbPz_Ops1, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops2, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops3, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops4, DevExpress.XtraEditors.TextEdit).Text, _
            CType(cbPz_Ops5, DevExpress.XtraEditors.TextEdit).Text _
        )
            ' The returned statement is executed. A True result reports the count in nCountRecAff,
            ' and False reports that nothing ran.
            If Me.oCleSpar.Esegui(strSQLSQL, nCountRecAff) Then
                ' The success text is translated through oApp.Tr, and the count is appended after
                ' translation so that it is not part of the translated string.
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                       128326974639684031, _
                                       "Operazione Terminata.  Record Modificati ") & nCountRecAff.ToString)
            Else
                ' On failure, the fixed text states zero modified records without reading
                ' nCountRecAff.
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                       128735677285677285, _
                                       "Errore Istruzione SQL NON eseguita. Record Modificati: 0"))
            End If
            '---


        Catch ex As Exception
            ' Any exception from the checks, the query build or the execution ends up here. No
            ' further steps of the method run after it.
            Dim DefMsg As String
            ' The exception is passed to GestError together with the form, oApp.InfoError, the log
            ' file path and True.
            DefMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' This runs on every exit path, including the early Exit Sub returns made before the
            ' wait cursor was set.
            Me.Cursor = Cursors.Default
            ' The company-change button comes back whenever bAnagen is True, whatever way the
            ' method ends.
            If bAnagen = True Then Me.tlbCambioDitta.Enabled = True
        End Try
    End Sub

#End Region

End Class
