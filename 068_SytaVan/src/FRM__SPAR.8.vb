' Binds the form's editors and combo boxes to columns of the parstag table and fills the lists the
' combos choose from. Bindcontrols clears the form's bindings, sets each control's NTSDbField to a
' parstag column, then calls NTSFormAddDataBinding with dcSpar. CaricaCombo gives every operator
' combo one shared list of comparison operators and then calls CaricaCbParstag. CaricaCbParstag
' asks oCleSpar for the stored codes and builds the code and title list for cbParstag. In all
' three methods an exception is caught and passed to GestError instead of reaching the caller.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "
#End Region

#Region " Code "
    ''// BIND TUTTI I CONTROLLI
    Public Overridable Sub Bindcontrols()
        Try
            ' Bindings are cleared first and added back only by the final call, so every
            ' NTSDbField set in between is in place before NTSFormAddDataBinding runs.
            NTSFormClearDataBinding(Me)
            ' The fifteen numbered value editors and the five "s" editors each map to the parstag
            ' column of the same name. A new editor needs its own line here before the final
            ' binding call.
            edPz_Val15.NTSDbField = "parstag.pz_val15"
            edPz_Val14.NTSDbField = "parstag.pz_val14"
            edPz_Val13.NTSDbField = "parstag.pz_val13"
            edPz_Val12.NTSDbField = "parstag.pz_val12"
            edPz_Val11.NTSDbField = "parstag.pz_val11"
            edPz_Val10.NTSDbField = "parstag.pz_val10"
            edPz_Val9.NTSDbField = "parstag.pz_val9"
            edPz_Val8.NTSDbField = "parstag.pz_val8"
            edPz_Val7.NTSDbField = "parstag.pz_val7"
            edPz_Val6.NTSDbField = "parstag.pz_val6"
            edPz_Val5.NTSDbField = "parstag.pz_val5"
            edPz_Val4.NTSDbField = "parstag.pz_val4"
            edPz_Val3.NTSDbField = "parstag.pz_val3"
            edPz_Val2.NTSDbField = "parstag.pz_val2"
            edPz_Val1.NTSDbField = "parstag.pz_val1"
            edPz_Vals1.NTSDbField = "parstag.pz_vals1"
            edPz_Vals2.NTSDbField = "parstag.pz_vals2"
            edPz_Vals3.NTSDbField = "parstag.pz_vals3"
            edPz_Vals4.NTSDbField = "parstag.pz_vals4"
            edPz_Vals5.NTSDbField = "parstag.pz_vals5"
            ' The operator combos store their choice in the pz_op and pz_ops columns. The list
            ' they choose from is filled separately, by CaricaCombo.
            cbPz_Op15.NTSDbField = "parstag.pz_op15"
            cbPz_Op14.NTSDbField = "parstag.pz_op14"
            cbPz_Op13.NTSDbField = "parstag.pz_op13"
            cbPz_Op12.NTSDbField = "parstag.pz_op12"
            cbPz_Op11.NTSDbField = "parstag.pz_op11"
            cbPz_Op10.NTSDbField = "parstag.pz_op10"
            cbPz_Op9.NTSDbField = "parstag.pz_op9"
            cbPz_Op8.NTSDbField = "parstag.pz_op8"
            cbPz_Op7.NTSDbField = "parstag.pz_op7"
            cbPz_Op6.NTSDbField = "parstag.pz_op6"
            cbPz_Op5.NTSDbField = "parstag.pz_op5"
            cbPz_Op4.NTSDbField = "parstag.pz_op4"
            cbPz_Op3.NTSDbField = "parstag.pz_op3"
            cbPz_Op2.NTSDbField = "parstag.pz_op2"
            cbPz_Op1.NTSDbField = "parstag.pz_op1"
            cbPz_Ops1.NTSDbField = "parstag.pz_ops1"
            cbPz_Ops2.NTSDbField = "parstag.pz_ops2"
            cbPz_Ops3.NTSDbField = "parstag.pz_ops3"
            cbPz_Ops4.NTSDbField = "parstag.pz_ops4"
            cbPz_Ops5.NTSDbField = "parstag.pz_ops5"
            ' The descam editors follow the same numbering as the value and operator controls:
            ' fifteen numbered and five "s" fields.
            edPz_Descam15.NTSDbField = "parstag.pz_descam15"
            edPz_Descam14.NTSDbField = "parstag.pz_descam14"
            edPz_Descam13.NTSDbField = "parstag.pz_descam13"
            edPz_Descam12.NTSDbField = "parstag.pz_descam12"
            edPz_Descam11.NTSDbField = "parstag.pz_descam11"
            edPz_Descam10.NTSDbField = "parstag.pz_descam10"
            edPz_Descam9.NTSDbField = "parstag.pz_descam9"
            edPz_Descam8.NTSDbField = "parstag.pz_descam8"
            edPz_Descam7.NTSDbField = "parstag.pz_descam7"
            edPz_Descam6.NTSDbField = "parstag.pz_descam6"
            edPz_Descam5.NTSDbField = "parstag.pz_descam5"
            edPz_Descam4.NTSDbField = "parstag.pz_descam4"
            edPz_Descam3.NTSDbField = "parstag.pz_descam3"
            edPz_Descam2.NTSDbField = "parstag.pz_descam2"
            edPz_Descam1.NTSDbField = "parstag.pz_descam1"
            edPz_Descams1.NTSDbField = "parstag.pz_descams1"
            edPz_Descams2.NTSDbField = "parstag.pz_descams2"
            edPz_Descams3.NTSDbField = "parstag.pz_descams3"
            edPz_Descams4.NTSDbField = "parstag.pz_descams4"
            edPz_Descams5.NTSDbField = "parstag.pz_descams5"
            ' A single editor is bound to pz_stroprel. It has no numbered counterparts.
            edPz_strOprel.NTSDbField = "parstag.pz_stroprel"
            ' All the NTSDbField names set above are attached to the dcSpar source in this one
            ' call.
            NTSFormAddDataBinding(dcSpar, Me)
        Catch ex As Exception
            ' The exception goes to GestError with the form, the application's error info and its
            ' log file. The sub then returns normally with whatever bindings were set before the
            ' failure.
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub 'Bindcontrols
    ''// Carica Combo
    Public Overridable Sub CaricaCombo()
        ' The "cod" and "val" columns hold identical text, so the stored value equals what is
        ' shown. For example, choosing "IS NOT NULL" stores "IS NOT NULL".
        Dim myTableValID As New DataTable
        Try
            myTableValID.Columns.Add("cod", GetType(String))
            myTableValID.Columns.Add("val", GetType(String))
            myTableValID.Rows.Add("=", "=")
            myTableValID.Rows.Add("<>", "<>")
            myTableValID.Rows.Add(">", ">")
            myTableValID.Rows.Add(">=", ">=")
            myTableValID.Rows.Add("<", "<")
            myTableValID.Rows.Add("<=", "<=")
            myTableValID.Rows.Add("Like", "Like")
            myTableValID.Rows.Add("IS NULL", "IS NULL")
            myTableValID.Rows.Add("IS NOT NULL", "IS NOT NULL")
            ' The rows are marked unchanged before the table is handed to the combos.
            myTableValID.AcceptChanges()
            ' All twenty operator combos receive this same DataTable instance. A row added to or
            ' removed from myTableValID therefore appears in, or disappears from, every list at
            ' once.
            cbPz_Op1.DataSource = myTableValID
            cbPz_Op1.ValueMember = "cod"
            cbPz_Op1.DisplayMember = "val"
            cbPz_Op2.DataSource = myTableValID
            cbPz_Op2.ValueMember = "cod"
            cbPz_Op2.DisplayMember = "val"
            cbPz_Op3.DataSource = myTableValID
            cbPz_Op3.ValueMember = "cod"
            cbPz_Op3.DisplayMember = "val"
            cbPz_Op4.DataSource = myTableValID
            cbPz_Op4.ValueMember = "cod"
            cbPz_Op4.DisplayMember = "val"
            cbPz_Op5.DataSource = myTableValID
            cbPz_Op5.ValueMember = "cod"
            cbPz_Op5.DisplayMember = "val"
            cbPz_Op6.DataSource = myTableValID
            cbPz_Op6.ValueMember = "cod"
            cbPz_Op6.DisplayMember = "val"
            cbPz_Op7.DataSource = myTableValID
            cbPz_Op7.ValueMember = "cod"
            cbPz_Op7.DisplayMember = "val"
            cbPz_Op8.DataSource = myTableValID
            cbPz_Op8.ValueMember = "cod"
            cbPz_Op8.DisplayMember = "val"
            cbPz_Op9.DataSource = myTableValID
            cbPz_Op9.ValueMember = "cod"
            cbPz_Op9.DisplayMember = "val"
            cbPz_Op10.DataSource = myTableValID
            cbPz_Op10.ValueMember = "cod"
            cbPz_Op10.DisplayMember = "val"
            cbPz_Op11.DataSource = myTableValID
            cbPz_Op11.ValueMember = "cod"
            cbPz_Op11.DisplayMember = "val"
            cbPz_Op12.DataSource = myTableValID
            cbPz_Op12.ValueMember = "cod"
            cbPz_Op12.DisplayMember = "val"
            cbPz_Op13.DataSource = myTableValID
            cbPz_Op13.ValueMember = "cod"
            cbPz_Op13.DisplayMember = "val"
            cbPz_Op14.DataSource = myTableValID
            cbPz_Op14.ValueMember = "cod"
            cbPz_Op14.DisplayMember = "val"
            cbPz_Op15.DataSource = myTableValID
            cbPz_Op15.ValueMember = "cod"
            cbPz_Op15.DisplayMember = "val"

            ' The five "Ops" combos get the same operator list, with the same value and display
            ' columns, as the numbered ones.
            cbPz_Ops1.DataSource = myTableValID
            cbPz_Ops1.ValueMember = "cod"
            cbPz_Ops1.DisplayMember = "val"
            cbPz_Ops2.DataSource = myTableValID
            cbPz_Ops2.ValueMember = "cod"
            cbPz_Ops2.DisplayMember = "val"
            cbPz_Ops3.DataSource = myTableValID
            cbPz_Ops3.ValueMember = "cod"
            cbPz_Ops3.DisplayMember = "val"
            cbPz_Ops4.DataSource = myTableValID
            cbPz_Ops4.ValueMember = "cod"
            cbPz_Ops4.DisplayMember = "val"
            cbPz_Ops5.DataSource = myTableValID
            cbPz_Ops5.ValueMember = "cod"
            cbPz_Ops5.DisplayMember = "val"

            ' cbParstag is filled last, inside the same Try. An exception during the operator
            ' setup above skips this call.
            CaricaCbParstag()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub  ''// CaricaCombo

    ''// carica cbParstag
    Public Overridable Sub CaricaCbParstag()
        Dim myDataset As New DataSet
        Dim myTable As New DataTable
        Try
            ' An exception from LeggiOpzioniUt skips GetCodici, and cbParstag then gets no new
            ' data source.
            Call oCleSpar.LeggiOpzioniUt()

            Call oCleSpar.GetCodici(myDataset)

            ' GetCodici must fill a table named "PARSTAG". Otherwise Tables("PARSTAG") returns
            ' Nothing, and the exception goes to the Catch below.
            ' The columns are always added. With no rows, myTable stays empty when it is bound below.
            myTable.Columns.Add("cod", GetType(String))
            myTable.Columns.Add("val", GetType(String))
            ' The loop runs only when GetCodici returned at least one row.
            If myDataset.Tables("PARSTAG").Rows.Count > 0 Then

                Dim intIndex As Integer
                Dim strCodTitolo As String

                For intIndex = 0 To myDataset.Tables("PARSTAG").Rows.Count - 1
                    ' The displayed text joins the code and title with " - ", while the stored
                    ' value is the code alone. For example, Pz_Codform "A1" and Pz_Titstam "Sales"
                    ' give the value "A1" and the text "A1 - Sales".
                    strCodTitolo = NTSCStr(myDataset.Tables("PARSTAG").Rows(intIndex)("Pz_Codform")) & " - " & NTSCStr(myDataset.Tables("PARSTAG").Rows(intIndex)("Pz_Titstam"))
                    myTable.Rows.Add(NTSCStr(myDataset.Tables("PARSTAG").Rows(intIndex)("Pz_Codform")), strCodTitolo)
                    ' AcceptChanges runs after each added row and marks every row so far as
                    ' unchanged.
                    myTable.AcceptChanges()
                Next
            End If

            ' The table is bound even when it has no rows, which gives cbParstag an empty list.
            cbParstag.DataSource = myTable
            cbParstag.ValueMember = "cod"
            cbParstag.DisplayMember = "val"
            ' The first code is selected only when there is one. With an empty list the selection
            ' is left as the combo has it.
            If myTable.Rows.Count > 0 Then cbParstag.SelectedIndex = 0

        Catch ex As Exception
            ' Errors from reading options, reading codes or binding cbParstag all end up here and
            ' are passed to GestError.
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub  ''// fine CaricaCbParstag
#End Region

End Class
