' Builds five fixed code/caption tables in memory and binds each one to a combo box on a child
' form, so each combo shows a caption while its selected value is the short code. The tables are
' filled and bound one after another inside a single Try block. If a step fails, combos bound
' earlier keep their lists and the later ones are left unbound.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLS_DOCUMENTO
Imports SytaVan.CLS_VOCECOSTO
Imports SytaVan.CLS_CONAI


Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL


    ''' <summary>
    ''' Fills the five drop-downs from fixed tables. The single-letter "cod" is the stored value and
    ''' "val" is only the caption, so changing a code changes what gets saved. Row order is the
    ''' order shown in the list.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Try
            Dim dt_tipodoc As New DataTable
            Dim dt_acuradi As New DataTable
            Dim dt_vistato As New DataTable
            Dim dt_intra As New DataTable
            Dim dt_intraBis As New DataTable
            ' These column names must match the ValueMember and DisplayMember strings set after
            ' binding; setting a member to a name the table lacks raises an error, which lands in
            ' the Catch below.
            dt_tipodoc.Columns.Add("cod", GetType(System.String))
            dt_tipodoc.Columns.Add("val", GetType(System.String))
            dt_tipodoc.Rows.Add("A", "Fattura Imm. emessa")
            dt_tipodoc.Rows.Add("B", "DDT emesso")
            dt_tipodoc.Rows.Add("C", "Corrispettivo emesso")
            dt_tipodoc.Rows.Add("E", "Nota di Addeb. emessa")
            dt_tipodoc.Rows.Add("F", "Ric.Fiscale Emessa")
            dt_tipodoc.Rows.Add("I", "Riemissione Ric.Fiscali")
            dt_tipodoc.Rows.Add("J", "Nota Accr. ricevuta")
            dt_tipodoc.Rows.Add("L", "Fattura Imm. ricevuta")
            dt_tipodoc.Rows.Add("M", "DDT ricevuto")
            dt_tipodoc.Rows.Add("N", "Nota Accr. emessa")
            dt_tipodoc.Rows.Add("S", "Fatt.Ric.Fisc. Emessa")
            dt_tipodoc.Rows.Add("T", "Carico da produzione")
            dt_tipodoc.Rows.Add("W", "Nota di prelievo")
            dt_tipodoc.Rows.Add("Z", "Bolla di mov. interna")
            ' Once ValueMember is "cod", the combo's SelectedValue is the code: picking "DDT
            ' ricevuto" yields "M", and picking "Nota Accr. emessa" yields "N".
            cbTipoDoc.DataSource = dt_tipodoc
            cbTipoDoc.ValueMember = "cod"
            cbTipoDoc.DisplayMember = "val"

            dt_acuradi.Columns.Add("cod", GetType(System.String))
            dt_acuradi.Columns.Add("val", GetType(System.String))
            ' The "none" choice stores a single space, not an empty string, so checks for "no
            ' transport arranger" must compare against " ".
            dt_acuradi.Rows.Add(" ", "(Nessuno)")
            dt_acuradi.Rows.Add("D", "Destinatario")
            dt_acuradi.Rows.Add("M", "Mittente")
            dt_acuradi.Rows.Add("V", "Vettore")
            cbEt_acuradi.DataSource = dt_acuradi
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"

            dt_vistato.Columns.Add("cod", GetType(System.String))
            dt_vistato.Columns.Add("val", GetType(System.String))
            ' Unlike the two intrastat tables, this table and the two above skip AcceptChanges, so
            ' their rows stay in the Added state; binding shows them either way.
            dt_vistato.Rows.Add("N", "Non vistato")
            dt_vistato.Rows.Add("T", "Trasferito per picking")
            dt_vistato.Rows.Add("E", "Etichette stampate")
            dt_vistato.Rows.Add("P", "Sospeso su palmare")
            dt_vistato.Rows.Add("S", "Vistato")

            cbEt_vistato.DataSource = dt_vistato
            cbEt_vistato.ValueMember = "cod"
            cbEt_vistato.DisplayMember = "val"

            dt_intra.Columns.Add("cod", GetType(System.String))
            dt_intra.Columns.Add("val", GetType(System.String))
            dt_intra.Rows.Add("N", "No intrastat")
            dt_intra.Rows.Add("C", "Cessione")
            dt_intra.Rows.Add("A", "Acquisto")
            ' Marks the rows as unchanged, so the table carries no pending added rows.
            dt_intra.AcceptChanges()
            cbEt_intra.DataSource = dt_intra
            cbEt_intra.ValueMember = "cod"
            cbEt_intra.DisplayMember = "val"


            dt_intraBis.Columns.Add("cod", GetType(System.String))
            dt_intraBis.Columns.Add("val", GetType(System.String))
            ' The same letter means different things in different tables: "N" is "No" here, "No
            ' intrastat" in the intrastat list and "Non vistato" in the status list, so a code is
            ' meaningful only together with its combo.
            dt_intraBis.Rows.Add("N", "No")
            dt_intraBis.Rows.Add("S", "Rettifica periodo precedente")
            dt_intraBis.Rows.Add("X", "Rettitica periodo corrente")
            dt_intraBis.AcceptChanges()
            cbEt_intrarettif.DataSource = dt_intraBis
            cbEt_intrarettif.ValueMember = "cod"
            cbEt_intrarettif.DisplayMember = "val"
        Catch ex As Exception
            Dim sSLT As String
            ' CaricaCombo never rethrows; the exception goes to GestError with this form and
            ' oApp's error-info and log-file settings, so the caller gets no sign that a list
            ' failed to bind.
            sSLT = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
