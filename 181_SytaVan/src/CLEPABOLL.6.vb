' Opens a stored document into a DataSet and prepares it for editing. ApriDoc is the entry point:
' it reads the per-type options, loads the data through oCldBoll, and sets column defaults on
' TESTPAR and MOVPAR. It then renames those tables' tm_/mm_ columns to et_/ec_ so the code works
' on tables TESTA and CORPO, and fills display fields from the account's master record.
' ApriDocumento then binds the DataSet to the shared fields dsShared, dttET and dttEC and moves
' the column-change handlers onto it, so those fields are only valid after it succeeds. In every
' method, an error is either rethrown or raised as a remote event, depending on
' GestErrorCallThrow.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLV__STD
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__CPL


Partial Public Class CLEPABOLL
    Inherits CLE__BASN

#Region " Variables "

    'Variabili globali

#End Region

#Region " Metodi "

    ''' <summary>
    ''' Returns True once the document is loaded and ds is committed with AcceptChanges. It returns
    ''' False when the load, a table rename or the binding step fails.
    ''' </summary>
    Public Overridable Function ApriDoc(ByVal strDitta As String, ByVal bNew As Boolean, _
                                        ByVal strTipoDoc As String, ByVal nAnno As Integer, _
                                        ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                        ByRef ds As DataSet) As Boolean
        Dim bRettApriBolla As Boolean = False
        Dim bPartitario As Boolean = False
        Dim strMsgErr As String = ""
        Dim nNumRighe As Integer = 0 'Intero per verificare se sono aperte
        Dim NomeCursoreBolle As String
        Dim bCursoreAperto As Boolean = False
        Dim strFlSottoTipo As String
        Dim dttAnag As DataTable

        NomeCursoreBolle = ""
        strFlSottoTipo = "N"
        Try


            ' Type "6" is loaded as type "1" with the sub-type flag "S"; every other type is
            ' loaded as given with flag "N". For example, "6" becomes "1"/"S" and "2" stays
            ' "2"/"N".
            If strTipoDoc = "6" Then
                strTipoDoc = "1"
                strFlSottoTipo = "S"
            End If

            ' Options are read only for a real document number. With lNumdoc 0 the option fields
            ' keep whatever values they already hold.
            If lNumdoc <> 0 Then ' In demo ha 0 ma potrei modificare
                LeggiRegistroDoc(strTipoDoc)
            End If

            strDittaCorrente = strDitta
            ' The load result is only checked further down, after defaults and renaming have
            ' already run on ds. A failed load therefore still reshapes the tables before False is
            ' returned.
            bRettApriBolla = oCldBoll.ApriDocumento(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, strFlSottoTipo, ds, nOrdrig)

            'Imposto nella TESTPAR e nella MOVPAR i default in modo tale che quando
            'abbia righe aperte non mi trovi fuori riga dove ci sono tutti i campi null!
            SetDefaultValueTestpar(ds)
            ' The defaults must be set while the tables still have their TESTPAR/MOVPAR names and
            ' tm_/mm_ prefixes, because both methods address the columns by those names.
            SetDefaultValueMovpar(ds)
            dttAnag = ds.Tables("TESTPAR")
            ' A failed rename returns False before ApriDocumento runs, so dsShared and the
            ' handlers stay bound to the previously opened DataSet.
            If Not CambiaPrefissoCampiDatatable(dttAnag, "TESTPAR", "TESTA", "tm_", "et_") Then Return False

            dttAnag = ds.Tables("MOVPAR")
            If Not CambiaPrefissoCampiDatatable(dttAnag, "MOVPAR", "CORPO", "mm_", "ec_") Then Return False

            ' After the prefix change the column is et_flbolli, but the rest of the code reads the
            ' header flag as et_flboll, so it is renamed once more.
            ds.Tables("TESTA").Columns("et_flbolli").ColumnName = "et_flboll"
            ' The header-derived fields below are filled only when the document has a header row.
            If ds.Tables("TESTA").Rows.Count > 0 Then
                lContoCF = NTSCInt(ds.Tables("TESTA").Rows(0)("et_conto"))

                ' Looks up the header account in ANAGRACF and fills dttEt_conto. The address text
                ' is built only when the lookup succeeds and returns a row.
                bPartitario = oCldBoll.ValCodiceDb(ds.Tables("TESTA").Rows(0)("et_conto").ToString, strDittaCorrente, "ANAGRACF", "N", strMsgErr, dttEt_conto, "", "", "")

                If bPartitario Then

                    If dttEt_conto.Rows.Count > 0 Then

                        ds.Tables("TESTA").Rows(0)("xx_tipo") = dttEt_conto.Rows(0).Item("an_tipo").ToString()
                        ' Builds a three-line label. For example, descr1 "A", descr2 "B", street
                        ' "S", cap "10100", city "C", province "P" and state "X" give "A B", "S",
                        ' "10100 C (P)   (X)".
                        ds.Tables("TESTA").Rows(0)("xx_conto") = dttEt_conto.Rows(0).Item("an_descr1").ToString() & " " & _
                                                                 dttEt_conto.Rows(0).Item("an_descr2").ToString() & vbCrLf & _
                                                                 dttEt_conto.Rows(0).Item("an_indir").ToString() & vbCrLf & _
                                                                 dttEt_conto.Rows(0).Item("an_cap").ToString() & " " & _
                                                                 dttEt_conto.Rows(0).Item("an_citta").ToString() & " (" & _
                                                                 dttEt_conto.Rows(0).Item("an_prov").ToString() & ")" & "   (" & _
                                                                 dttEt_conto.Rows(0).Item("an_stato").ToString() & ")"
                        ' Stores the agent, class and language code of the account in class
                        ' fields, as integers.
                        lAgControp = NTSCInt(dttEt_conto.Rows(0).Item("an_agcontrop"))
                        nClscan = NTSCInt(dttEt_conto.Rows(0).Item("an_clascon"))

                        nTabling = NTSCInt(dttEt_conto.Rows(0).Item("an_codling"))
                    End If

                End If

                ' For the account equal to lConclpriv, the name and address typed on the document
                ' itself replace the master-record label, but only when et_andescr1 is not blank.
                ' This label has no country part.
                If lContoCF = lConclpriv And CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_andescr1")).Trim <> "" Then
                    ds.Tables("TESTA").Rows(0)("xx_conto") = ds.Tables("TESTA").Rows(0)("et_andescr1").ToString() & " " & _
                                                       ds.Tables("TESTA").Rows(0)("et_andescr2").ToString() & vbCrLf & _
                                                       ds.Tables("TESTA").Rows(0)("et_anindir").ToString() & vbCrLf & _
                                                       ds.Tables("TESTA").Rows(0)("et_ancap").ToString() & " " & _
                                                       ds.Tables("TESTA").Rows(0)("et_ancitta").ToString() & " (" & _
                                                       ds.Tables("TESTA").Rows(0)("et_anprov").ToString() & ")"
                End If
            End If

            bNew = False

            If Not bRettApriBolla Then Return False

            ' Binds ds as the current document. From here on, dttET is the TESTA table of ds.
            If Not ApriDocumento(ds) Then Return False

            If dttET.Rows.Count > 0 Then
                ' Tests bit 0 of et_ccambiati. For example, 3 And 1 = 1 sets bModifCastScad, while
                ' 2 And 1 = 0 clears it.
                If (NTSCInt(dttET.Rows(0)("et_ccambiati")) And 1) <> 0 Then
                    bModifCastScad = True
                Else
                    bModifCastScad = False
                End If

                ' Any et_flfatt other than "N" or "2" sets strTipoNota to "3". Otherwise
                ' strTipoNota is left as it was.
                If ds.Tables("TESTA").Rows(0)("et_flfatt").ToString <> "N" And _
                    ds.Tables("TESTA").Rows(0)("et_flfatt").ToString <> "2" Then
                    strTipoNota = "3"
                End If

                lProgF24 = NTSCInt(dttET.Rows(0)("et_mfprogr"))
            End If

            ' A document numbered 0 is committed and returned here, skipping the payment-date fill
            ' below.
            If lNumdoc = 0 Then
                ds.AcceptChanges()
                Return True
            End If
            If dttET.Rows.Count > 0 Then
                ' An empty payment date is given the document date. This assignment runs through
                ' the TESTA column handlers attached in ApriDocumento.
                If NTSCStr(dttET.Rows(0)("et_datapag")) = "" Then
                    dttET.Rows(0)("et_datapag") = NTSCDate(dttET.Rows(0)("et_datdoc"))
                End If
            End If

            ' The change flag is cleared and all rows are committed after the fill, so the
            ' document opens with no pending changes.
            bHasChangesET = False
            ds.AcceptChanges()

            Return True

        Catch ex As Exception
            ' The catch has no Return, so when the error is raised as an event instead of thrown,
            ' the function yields the default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Expects ds to already contain tables named TESTA and CORPO. It makes ds the object's current
    ''' document and wires its column-change events to this class.
    ''' </summary>
    Public Overridable Function ApriDocumento(ByRef ds As DataSet) As Boolean
        Dim drETs() As DataRow = Nothing

        Try
            ResetVar()
            ' Handlers are removed from the previous DataSet first. Otherwise reopening would
            ' leave the old tables firing into this object or subscribe the same handler twice.
            If Not dsShared Is Nothing Then
                RemoveHandler dsShared.Tables("TESTA").ColumnChanging, AddressOf BeforeColUpdate_TESTA
                RemoveHandler dsShared.Tables("TESTA").ColumnChanged, AddressOf AfterColUpdate_TESTA
                RemoveHandler dsShared.Tables("CORPO").ColumnChanging, AddressOf BeforeColUpdate_CORPO
                RemoveHandler dsShared.Tables("CORPO").ColumnChanged, AddressOf AfterColUpdate_CORPO
            End If

            dsShared = ds
            dttET = dsShared.Tables("TESTA")
            dttEC = dsShared.Tables("CORPO")

            AddHandler dsShared.Tables("TESTA").ColumnChanging, AddressOf BeforeColUpdate_TESTA
            AddHandler dsShared.Tables("TESTA").ColumnChanged, AddressOf AfterColUpdate_TESTA
            AddHandler dsShared.Tables("CORPO").ColumnChanging, AddressOf BeforeColUpdate_CORPO
            AddHandler dsShared.Tables("CORPO").ColumnChanged, AddressOf AfterColUpdate_CORPO

            bHasChangesET = False
            drETs = ds.Tables("CORPO").Select(Nothing, "ec_riga DESC")
            If drETs.Length > 0 Then
                lCrighe = NTSCInt(drETs(0)("ec_riga"))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Reads each option from section BSPABOLL/OpzioniDoc with its own default value. A field is
    ''' overwritten only when the returned text is non-empty.
    ''' </summary>
    Public Overridable Function LeggiRegistroDoc(ByVal strTipodoc As String) As Boolean
        Dim strStringaBus As String = ""
        Try
            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "Vis_mem_list1_doc", "N", " ", "")
            If strStringaBus.Length <> 0 Then strVisMemList1 = strStringaBus

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "Vis_note_conto_in_doc", "N", " ", "")
            If strStringaBus.Length <> 0 Then strVisNoteConto = strStringaBus

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "Vis_note_conto_in_apertura", "N", " ", "")
            If strStringaBus.Length <> 0 Then strVisNoteContoApertura = strStringaBus

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "NoteNuoviDocumenti", "", " ", "")
            If strStringaBus.Length <> 0 Then strNoteNuoviDocumenti = strStringaBus

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "RiportaNote1CF", "0", " ", "")
            ' Val turns the text into a number, and with Option Strict Off it converts into the
            ' Boolean field: "0" gives False and any nonzero value such as "1" gives True.
            ' Non-numeric text gives 0, hence False.
            If strStringaBus.Length <> 0 Then bRiportaNote1CF = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "RiportaNote2CF", "0", " ", "")
            If strStringaBus.Length <> 0 Then bRiportaNote2CF = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "RiproponiDataDoc", "0", " ", "")
            If strStringaBus.Length <> 0 Then bRiproponiDataDoc = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "RicalcolaPrezziNote", "0", " ", "")
            ' The numeric options keep the Val result as a number. For example, "2" gives 2.
            If strStringaBus.Length <> 0 Then nRicalcPrezziNota = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "VisMemNumList", "1", " ", "")
            If strStringaBus.Length <> 0 Then nVisMemNumList = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "DisabilitaMsgPrezzoZero", "0", " ", "")
            If strStringaBus.Length <> 0 Then bDisabilitaMsgPrezzoZero = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "DisabilitaMsgQuantZero", "0", " ", "")
            If strStringaBus.Length <> 0 Then bDisabilitaMsgQuantZero = Val(strStringaBus)


            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "ContoNuoviDoc", "0", " ", "")
            If strStringaBus.Length <> 0 Then bContoNuoviDoc = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "ContoNuoviDocQuale", "0", " ", "")
            If strStringaBus.Length <> 0 Then nContoNuoviDocQuale = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "ChiediDestInTestata", "0", " ", "")
            If strStringaBus.Length <> 0 Then bChiediDestInTestata = Val(strStringaBus)

            strStringaBus = oCldBoll.GetSettingBus("BSPABOLL", "OpzioniDoc", ".", "IncassoTotalePagContanti", "0", " ", "")
            If strStringaBus.Length <> 0 Then bIncassoTotalePagContanti = Val(strStringaBus)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ' Unlike the other methods, this one returns False explicitly when the error is
                ' raised as an event.
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Takes the column defaults from the database first, then overrides selected columns, so these
    ''' values win over the stored defaults.
    ''' </summary>
    Public Overridable Sub SetDefaultValueTestpar(ByRef ds As DataSet)
        Try
            oCldBoll.SetTableDefaultValueFromDB("TESTPAR", ds) 'imposta default e descr.campi coll di tabella

            With ds.Tables("TESTPAR")
                .Columns("codditt").DefaultValue = strDittaCorrente
                .Columns("tm_serie").DefaultValue = " "
                ' The default is fixed when this runs, so header rows added later get the time the
                ' document was opened, not the time they were added.
                .Columns("tm_datdoc").DefaultValue = Date.Now.ToString
                .Columns("tm_datapag").DefaultValue = Date.Now.ToString
                .Columns("tm_alfpar").DefaultValue = " "
                .Columns("tm_subcommeca").DefaultValue = " "
                .Columns("tm_ultagg").DefaultValue = IntSetDate("01/01/1900")
                .Columns("tm_opnome").DefaultValue = oApp.User.Nome
                .Columns("tm_codcfam").DefaultValue = " "
                ' The year default is also taken once, from the clock at opening time.
                .Columns("tm_annoc").DefaultValue = DateTime.Now.Year
            End With

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub SetDefaultValueMovpar(ByRef ds As DataSet)
        Try
            ' Uses the overload that receives the table name twice, where TESTPAR uses the
            ' single-name form.
            oCldBoll.SetTableDefaultValueFromDB("MOVPAR", "MOVPAR", ds) 'imposta default e descr.campi coll di tabella

            With ds.Tables("MOVPAR")
                .Columns("codditt").DefaultValue = strDittaCorrente
                ' Every new MOVPAR row starts with type "1", status "S" and input type "V" unless
                ' the caller sets them.
                .Columns("mm_tipork").DefaultValue = "1"
                .Columns("mm_serie").DefaultValue = " "
                .Columns("mm_codvpar").DefaultValue = " "
                .Columns("mm_stasino").DefaultValue = "S"
                .Columns("mm_codcfam").DefaultValue = " "
                .Columns("mm_subcommeca").DefaultValue = " "
                .Columns("mm_ultagg").DefaultValue = IntSetDate("01/01/1900")
                ' Start and end dates default to today's short date text, without the time part
                ' used for the TESTPAR dates.
                .Columns("mm_datini").DefaultValue = Date.Now.ToShortDateString
                .Columns("mm_datfin").DefaultValue = Date.Now.ToShortDateString
                .Columns("mm_tipoinp").DefaultValue = "V"
            End With

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

#End Region

End Class
