' Part of a form that fills three combo boxes from fixed code/description lists built in memory,
' so each box shows a description while its selected value is a one-character code. CaricaCombo
' builds the lists and binds them, and any exception is passed to GestError instead of
' propagating.
Imports System.Data.OleDb
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Dichiarazione Maschere NON ereditate "

    ''' <summary>
    ''' Declared WithEvents, so handlers can attach to it with Handles; CaricaCombo binds its list.
    ''' </summary>
    Public WithEvents cbEt_blocco As NTSComboBox

#End Region

#Region " Routines specifiche per Maschera "

    Public Overridable Sub CaricaCombo()

        Try
            Dim dTab As New DataTable
            Dim dTabET As New DataTable
            Dim dTabBL As New DataTable
            dTab.Columns.Add("cod", GetType(System.String))
            dTab.Columns.Add("val", GetType(System.String))

            ' These rows are the document-type choices, and the stored value comes from the "cod"
            ' column, so picking "Preventivo" yields "Q".
            dTab.Rows.Add(New Object() {"R", "Impegno cliente"})
            dTab.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dTab.Rows.Add(New Object() {"H", "Ordine di produzione"})
            dTab.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
            dTab.Rows.Add(New Object() {"Q", "Preventivo"})
            dTab.Rows.Add(New Object() {"#", "Impegno di commessa"})
            dTab.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            dTab.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})

            cbTipoDoc.DataSource = dTab
            cbTipoDoc.ValueMember = "cod"
            cbTipoDoc.DisplayMember = "val"

            dTabET.Columns.Add("cod", GetType(System.String))
            dTabET.Columns.Add("val", GetType(System.String))

            ' A single-space code stands for no choice, so the bound value is " " rather than an
            ' empty value.
            dTabET.Rows.Add(New Object() {" ", "(Nessuno)"})
            dTabET.Rows.Add(New Object() {"D", "Destinatario"})
            dTabET.Rows.Add(New Object() {"M", "Mittente"})
            dTabET.Rows.Add(New Object() {"V", "Vettore"})

            cbEt_acuradi.DataSource = dTabET
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"

            dTabBL.Columns.Add("cod", GetType(System.String))
            dTabBL.Columns.Add("val", GetType(System.String))

            dTabBL.Rows.Add(New Object() {"N", "Nessun blocco"})
            dTabBL.Rows.Add(New Object() {"B", "Blocco fisso"})
            dTabBL.Rows.Add(New Object() {"F", "Blocco fuori Fido"})
            dTabBL.Rows.Add(New Object() {"I", "Blocco insoluti"})
            dTabBL.Rows.Add(New Object() {"R", "Blocco RD Scadute"})

            cbEt_blocco.DataSource = dTabBL
            cbEt_blocco.ValueMember = "cod"
            cbEt_blocco.DisplayMember = "val"
        Catch ex As Exception
            ' Errors from building or binding are reported and swallowed, and any combos bound
            ' before the failure keep their lists.
            Dim errMSG As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

End Class
