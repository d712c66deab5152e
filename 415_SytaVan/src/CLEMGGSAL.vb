Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer of the LIFO history (FRMMGGSAL with its dialogs FRMMGCOAF and FRMMGSEC1): the
''' yearly rows of an article and phase in ARTLIF (closing stock, its value, the year's layer and the
''' valuation type), the checks before saving and the look-ups of the article, phase and
''' customer/supplier article code.
''' </summary>
Public Class CLEMGGSAL
    Inherits CLE__BASN

    Public oCldGsal As CLDMGGSAL
    Public strCodartCorrente As String = ""
    Public nFaseCorrente As Integer = 0

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGGSAL"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGsal = CType(ocldBase, CLDMGGSAL)
        Return True
    End Function

    ''' <summary>
    ''' A new history of the article and phase: refused when the article has one already (Apri
    ''' opens it); otherwise the empty table, its new rows taking the article and phase.
    ''' </summary>
    Public Overridable Function Nuovo(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
        Try
            If oCldGsal.ContaArtlif(strDitta, strCodart, nFase) > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Storico LIFO già presente per l'articolo |" & strCodart & "| fase |" & nFase & "|: usare Apri.")))
                Return False
            End If
            Return Carica(strDitta, strCodart, nFase, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return False
    End Function

    ''' <summary>The history of the article and phase; refused when it has none (Nuovo makes it).</summary>
    Public Overridable Overloads Function Apri(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
        Try
            If oCldGsal.ContaArtlif(strDitta, strCodart, nFase) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Storico LIFO inesistente per l'articolo |" & strCodart & "| fase |" & nFase & "|: usare Nuovo.")))
                Return False
            End If
            Return Carica(strDitta, strCodart, nFase, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return False
    End Function

    Private Function Carica(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef ds As DataSet) As Boolean
        strDittaCorrente = strDitta
        strCodartCorrente = strCodart
        nFaseCorrente = nFase
        If Not oCldGsal.LeggiArtlif(strDitta, strCodart, nFase, ds) Then Return False
        With ds.Tables("ARTLIF")
            .Columns("codditt").DefaultValue = strDitta
            .Columns("al_codart").DefaultValue = strCodart
            .Columns("al_fase").DefaultValue = nFase
            .Columns("al_anno").DefaultValue = 0
            .Columns("al_esist").DefaultValue = 0
            .Columns("al_valore").DefaultValue = 0
            .Columns("al_qtadelta").DefaultValue = 0
            .Columns("al_valdelta").DefaultValue = 0
            .Columns("al_tipval").DefaultValue = " "
            .Columns("xx_anno").ReadOnly = False
            .Columns("xx_tipval").ReadOnly = False
        End With
        dsShared = ds
        strNomeTabella = "ARTLIF"
        AddHandler dsShared.Tables("ARTLIF").ColumnChanged, AddressOf AfterColUpdate
        AddHandler dsShared.Tables("ARTLIF").RowDeleted, AddressOf AfterRowDeleted
        bHasChanges = False
        Return True
    End Function

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If e.Column.ColumnName.ToLower = "al_anno" Then
                Dim bEsiste As Boolean = False
                e.Row!xx_anno = oCldGsal.DesEsercizio(strDittaCorrente, NTSCInt(e.ProposedValue), bEsiste)
            End If
            If e.Column.ColumnName.ToLower.StartsWith("al_") Then bHasChanges = True
        Catch ex As Exception
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub AfterRowDeleted(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        bHasChanges = True
    End Sub

    ''' <summary>
    ''' Rows added or changed: the year is required, must be a financial year of the company and
    ''' stand once; the valuation type is required. Then the layers: a year whose quantity and value
    ''' layer are left at zero takes the change of stock and value from the year before it.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Try
            Dim dtt As DataTable = dsShared.Tables("ARTLIF")
            For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                Dim nAnno As Integer = NTSCInt(dtr!al_anno)
                If nAnno = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Indicare l'esercizio.")))
                    Return False
                End If
                Dim bEsiste As Boolean = False
                oCldGsal.DesEsercizio(strDittaCorrente, nAnno, bEsiste)
                If Not bEsiste Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Esercizio |" & nAnno & "| inesistente.")))
                    Return False
                End If
                If dtt.Select("al_anno = " & nAnno).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Esercizio |" & nAnno & "| già presente nello storico.")))
                    Return False
                End If
                If NTSCStr(dtr!al_tipval).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Indicare la valorizzazione dell'esercizio |" & nAnno & "|.")))
                    Return False
                End If
            Next

            Dim dEsistPrec As Decimal = 0
            Dim dValorePrec As Decimal = 0
            For Each dtr As DataRow In dtt.Select(Nothing, "al_anno")
                If NTSCDec(dtr!al_qtadelta) = 0 AndAlso NTSCDec(dtr!al_valdelta) = 0 Then
                    dtr!al_qtadelta = NTSCDec(dtr!al_esist) - dEsistPrec
                    dtr!al_valdelta = NTSCDec(dtr!al_valore) - dValorePrec
                End If
                dEsistPrec = NTSCDec(dtr!al_esist)
                dValorePrec = NTSCDec(dtr!al_valore)
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Try
            If Not bDelete Then
                If Not TestPreSalva() Then Return False
            End If
            If oCldGsal.ScriviArtlif(strDittaCorrente, dsShared.Tables("ARTLIF")) Then
                bHasChanges = False
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return False
    End Function

    Public Overridable Overloads Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            Dim dtr() As DataRow = dsShared.Tables("ARTLIF").Select(strFilter)
            If nRow >= 0 AndAlso nRow < dtr.Length Then dtr(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try
    End Function

    ''' <summary>The article's description; bEsiste False when the article does not exist.</summary>
    Public Overridable Sub DesCodart(ByVal strDitta As String, ByVal strCodart As String, ByRef strDescr As String, ByRef bEsiste As Boolean)
        Dim dtr As DataRow = oCldGsal.LeggiArtico(strDitta, strCodart)
        bEsiste = dtr IsNot Nothing
        strDescr = If(bEsiste, NTSCStr(dtr!ar_descr), "")
    End Sub

    ''' <summary>The phase's description; phase 0 (no phase) always exists, with no description.</summary>
    Public Overridable Sub DesFase(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef strDescr As String, ByRef bEsiste As Boolean)
        If nFase = 0 Then
            strDescr = ""
            bEsiste = True
            Return
        End If
        Dim dtr As DataRow = oCldGsal.LeggiArtfasi(strDitta, strCodart, nFase)
        bEsiste = dtr IsNot Nothing
        strDescr = If(bEsiste, NTSCStr(dtr!af_descr), "")
    End Sub

    ''' <summary>
    ''' The article a customer/supplier article code stands for, into strCodart; an unknown code
    ''' leaves strCodart as it is and says so.
    ''' </summary>
    Public Overridable Sub DecodificaCodarfo(ByVal strDitta As String, ByVal strCodarfo As String, ByRef strCodart As String)
        Dim strTrovato As String = oCldGsal.LeggiCodarfo(strDitta, strCodarfo)
        If strTrovato = "" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice articolo cliente/fornitore |" & strCodarfo & "| inesistente.")))
            Return
        End If
        strCodart = strTrovato
    End Sub

    ''' <summary>Whether the article is managed in phases (ar_gesfasi 'S').</summary>
    Public Overridable Sub ArticoloAFasi(ByVal strDitta As String, ByVal strCodart As String, ByRef bArtConFasi As Boolean)
        Dim dtr As DataRow = oCldGsal.LeggiArtico(strDitta, strCodart)
        bArtConFasi = dtr IsNot Nothing AndAlso NTSCStr(dtr!ar_gesfasi) = "S"
    End Sub
End Class
