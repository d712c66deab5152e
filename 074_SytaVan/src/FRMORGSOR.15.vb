' Fills three combo boxes from fixed code/label tables built in memory, so each list shows a
' description while its selected value is a short code; any exception is handed to
' CLN__STD.GestError along with the application's error info and log file.
Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region " Variabili relative ai controlli della videata "
#End Region

#Region " Metodi "

#Region "Caricamento Combo "

    ''' <summary>
    ''' Overridable, so a derived form can replace these lists. Each table's cod column becomes the
    ''' ValueMember and its val column the DisplayMember.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Try

            Dim dtTD As New DataTable
            Dim dtAU As New DataTable
            Dim dtBL As New DataTable

            dtTD.Columns.Add("cod", GetType(System.String))
            dtTD.Columns.Add("val", GetType(System.String))
            dtTD.Rows.Add(New Object() {"R", "Impegno cliente"})
            dtTD.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dtTD.Rows.Add(New Object() {"H", "Ordine di produzione"})
            dtTD.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
            dtTD.Rows.Add(New Object() {"Q", "Preventivo"})
            dtTD.Rows.Add(New Object() {"#", "Impegno di commessa"})
            dtTD.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            dtTD.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})

            Me.cbTipoDoc.DataSource = dtTD
            Me.cbTipoDoc.ValueMember = "cod"
            Me.cbTipoDoc.DisplayMember = "val"

            dtAU.Columns.Add("cod", GetType(System.String))
            dtAU.Columns.Add("val", GetType(System.String))
            ' The "(Nessuno)" row's code is a single space, so this entry's SelectedValue is " "
            ' rather than an empty string or Nothing.
            dtAU.Rows.Add(New Object() {" ", "(Nessuno)"})
            dtAU.Rows.Add(New Object() {"D", "Destinatario"})
            dtAU.Rows.Add(New Object() {"M", "Mittente"})
            dtAU.Rows.Add(New Object() {"V", "Vettore"})

            Me.cbEt_acuradi.DataSource = dtAU
            Me.cbEt_acuradi.ValueMember = "cod"
            Me.cbEt_acuradi.DisplayMember = "val"

            'Tipi blocco
            dtBL.Columns.Add("cod", GetType(System.String))
            dtBL.Columns.Add("val", GetType(System.String))
            ' Codes only need to be unique within one table: this "R" has no link to the
            ' document-type "R", because each combo has its own DataTable.
            dtBL.Rows.Add(New Object() {"N", "Nessun blocco"})
            dtBL.Rows.Add(New Object() {"B", "Blocco fisso"})
            dtBL.Rows.Add(New Object() {"F", "Blocco fuori Fido"})
            dtBL.Rows.Add(New Object() {"I", "Blocco insoluti"})
            dtBL.Rows.Add(New Object() {"R", "Blocco RD Scadute"})
            Me.cbEt_blocco.DataSource = dtBL
            Me.cbEt_blocco.ValueMember = "cod"
            Me.cbEt_blocco.DisplayMember = "val"


        Catch ex As Exception
            ' Errors are reported, not rethrown, so combos bound before the failure stay bound and
            ' later ones stay empty.
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

#End Region


End Class
