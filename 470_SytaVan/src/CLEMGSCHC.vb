Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports SytaVan.CLN__STD

''' <summary>
''' The customer/supplier cards of the warehouse (175 FRMMGSCHC / FRMMGSCHC_F, the grid FRMMGGRCF):
''' the form hands the selection (dates, warehouses, accounts, jobs, document type, series, reason,
''' agents, account category, the article selection and the extended head/row filters) and the
''' CRM visibility; ApriGrcf lists the accounts that have movements and shows the card of the first,
''' CambiaConto moves to another. The descriptions of the codes typed come from LeggiDescr.
''' </summary>
Public Class CLEMGSCHC
  Inherits CLE__BASN

  Public oCldSchc As CLDMGSCHC

  'CRM and modules, as the form sets them
  Public bIs15 As Boolean = False
  Public lIITtsubqcrm As Integer = 0
  Public nCodcageAccdito As Integer = 0
  Public bModExtTCO As Boolean = False
  Public bModuloCrm As Boolean = False
  Public bIsCRMUser As Boolean = False
  Public bAmm As Boolean = False
  Public strAccvis As String = ""
  Public strRegvis As String = ""
  Public lCodorgaOperat As Integer = 0
  Public bControlloSuEsistenza As Boolean = False
  Public strWhereCRM As String = ""

  'the selection (PassaDatiBE)
  Public bTipodoc As Boolean = False
  Public strTipodoc As String = ""
  Public dtDadata As Date
  Public dtAldata As Date
  Public lDamaga As Integer = 0
  Public lAlmaga As Integer = 9999
  Public lDaconto As Integer = 0
  Public lAlconto As Integer = 999999999
  Public lDacomme As Integer = 0
  Public lAlcomme As Integer = 999999999
  Public strSerie As String = ""
  Public lCausa As Integer = 0
  Public lAgente As Integer = 0
  Public lAgente2 As Integer = 0
  Public lClifor As Integer = 0
  Public strWhereArtico As String = ""
  Public strWhereTestata As String = ""
  Public strWhereCorpo As String = ""
  Public strTipo As String = "C"

  ''' <summary>The accounts of the last ApriGrcf (an_conto, an_descr1), browsed by CambiaConto.</summary>
  Public dttConti As New DataTable

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGSCHC"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldSchc = CType(ocldBase, CLDMGSCHC)
    oCldSchc.Init(oApp)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>The description of code strCodice in table strTabella (TABCAUM, TABCAGE, TABCATE ...); False when it isn't there.</summary>
  Public Overridable Function LeggiDescr(ByVal strCodice As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strDescr As String) As Boolean
    Try
      Return oCldSchc.ValCodiceDb(strCodice, strDittaCorrente, strTabella, strTipo, strDescr, Nothing, "", "", "")
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The agent a CRM operator is bound to (0: none, or not a CRM operator).</summary>
  Public Overridable Function RitornaCodcageAccdito(ByVal bModuloCrm As Boolean, ByVal bIsCRMUser As Boolean) As Integer
    Try
      If Not (bModuloCrm And bIsCRMUser) Then Return 0
      Return oCldSchc.RitornaCodcageAccdito(strDittaCorrente)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return 0
    End Try
  End Function

  ''' <summary>On the CRM path (module, CRM operator, release 15) the accounts he may see go in ttsubqcrm.</summary>
  Public Overridable Function RiempiTmpTable(ByVal bModuloCrm As Boolean, ByVal bIsCRMUser As Boolean) As Boolean
    Try
      If Not (bModuloCrm And bIsCRMUser And bIs15) Then Return True
      Return oCldSchc.RiempiTmpTable(strDittaCorrente, lIITtsubqcrm)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' strWhereCRM: the CRM visibility of the grid in SQL, as the form's ComponiFormula gives it to
  ''' the report: before release 15 by the operator's visibility (strAccvis T all, P his own
  ''' organisation, C the ones in strRegvis), from 15 on by his agent and the accounts of ttsubqcrm.
  ''' </summary>
  Public Overridable Sub WhereCRM()
    Try
      strWhereCRM = ""
      If Not (bModuloCrm And bIsCRMUser) Then Exit Sub
      If Not bIs15 Then
        Dim strLead As String = "anagra.an_conto IN (SELECT le_conto FROM leads WHERE leads.codditt = anagra.codditt AND le_coddest = 0"
        Select Case strAccvis
          Case "P"
            strLead &= " AND le_opinc = " & lCodorgaOperat.ToString
          Case "C"
            strLead &= " AND le_opinc IN (" & If(strRegvis.Trim = "", "0", strRegvis) & ")"
        End Select
        strLead &= ")"
        If strAccvis = "T" Then
          strWhereCRM = "(anagra.an_tipo = 'C'"
        Else
          strWhereCRM = "((anagra.an_tipo = 'C' AND " & strLead & ")"
        End If
        If Not bAmm Then
          strWhereCRM &= " AND anagra.an_tipo <> 'F')"
        Else
          strWhereCRM &= " OR anagra.an_tipo <> 'C')"
        End If
      Else
        If nCodcageAccdito <> 0 Then
          strWhereCRM = "(testmag.tm_codagen = " & nCodcageAccdito.ToString & " OR testmag.tm_codagen2 = " & nCodcageAccdito.ToString & ") AND "
        End If
        strWhereCRM &= "anagra.an_conto IN (SELECT sc_conto FROM ttsubqcrm WHERE instid = " & lIITtsubqcrm.ToString & ")"
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>
  ''' Adds to report selection strWhere the SQL condition strWhereSql on table strTabella (the article
  ''' selection of the zoom) in the report's syntax: its fields as {TABLE.field}, LIKE's % and _ as * and ?.
  ''' </summary>
  Public Overridable Sub TraduciWhereReport(ByVal strWhereSql As String, ByVal strTabella As String, ByRef strWhere As String)
    Try
      If strWhereSql.Trim = "" Then Exit Sub
      Dim strTab As String = strTabella.ToUpper
      Dim parti() As String = strWhereSql.Split("'"c)
      For i As Integer = 0 To parti.Length - 1
        If i Mod 2 = 0 Then
          'outside the quotes: the fields
          parti(i) = Regex.Replace(parti(i), "\b(?:" & Regex.Escape(strTabella) & "\.)?([a-z][a-z0-9]{1,3}_[a-z0-9_]+)\b", "{" & strTab & ".$1}", RegexOptions.IgnoreCase)
        Else
          'inside: the wildcards
          parti(i) = parti(i).Replace("%", "*").Replace("_", "?")
        End If
      Next
      Dim strTrad As String = String.Join("'", parti)
      If strWhere.Trim = "" Then
        strWhere = "(" & strTrad & ")"
      Else
        strWhere &= " And (" & strTrad & ")"
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>The selection in SQL with its values (@p0 ..), as the report's formula takes it.</summary>
  Public Overridable Function ComponiWhere(ByRef valori As List(Of Object)) As String
    valori = New List(Of Object)
    valori.Add(strDittaCorrente)
    valori.Add(dtDadata.Date)
    valori.Add(dtAldata.Date)
    valori.Add(lDamaga)
    valori.Add(lAlmaga)
    valori.Add(lDaconto)
    valori.Add(lAlconto)
    valori.Add(lDacomme)
    valori.Add(lAlcomme)
    valori.Add(strTipo)
    Dim strWhere As String = "keymag.codditt = @p0 AND keymag.km_aammgg >= @p1 AND keymag.km_aammgg <= @p2" & _
      " AND keymag.km_magaz >= @p3 AND keymag.km_magaz <= @p4 AND keymag.km_conto >= @p5 AND keymag.km_conto <= @p6" & _
      " AND keymag.km_commeca >= @p7 AND keymag.km_commeca <= @p8 AND anagra.an_tipo = @p9"
    If bTipodoc Then
      valori.Add(strTipodoc)
      strWhere &= " AND keymag.km_tipork = @p" & (valori.Count - 1).ToString
    End If
    If strSerie <> "" Then
      valori.Add(strSerie)
      strWhere &= " AND keymag.km_serie = @p" & (valori.Count - 1).ToString
    End If
    If lCausa <> 0 Then
      valori.Add(lCausa)
      strWhere &= " AND keymag.km_causale = @p" & (valori.Count - 1).ToString
    End If
    If lAgente <> 0 Then
      valori.Add(lAgente)
      strWhere &= " AND testmag.tm_codagen = @p" & (valori.Count - 1).ToString
    End If
    If lAgente2 <> 0 Then
      valori.Add(lAgente2)
      strWhere &= " AND testmag.tm_codagen2 = @p" & (valori.Count - 1).ToString
    End If
    If lClifor <> 0 Then
      valori.Add(lClifor)
      strWhere &= " AND anagra.an_categ = @p" & (valori.Count - 1).ToString
    End If
    If strWhereArtico.Trim <> "" Then strWhere &= " AND (" & strWhereArtico & ")"
    'the extended filters come as conditions parted by "§"
    For Each strCond As String In (strWhereTestata & "§" & strWhereCorpo).Split("§"c)
      If strCond.Trim <> "" Then strWhere &= " AND " & strCond
    Next
    If strWhereCRM.Trim <> "" Then strWhere &= " AND " & strWhereCRM
    Return strWhere
  End Function

  ''' <summary>
  ''' Lists the accounts of the selection and reads the card of the first into ds (table KEYMAG), with
  ''' its total amount, account code and description; False (with a message) when none has movements.
  ''' </summary>
  Public Overridable Function ApriGrcf(ByRef ds As DataSet, ByRef dTot As Decimal, ByRef strConto As String, ByRef strDescrConto As String) As Boolean
    Dim valori As List(Of Object) = Nothing
    Try
      Dim strWhere As String = ComponiWhere(valori)
      dttConti = New DataTable
      If Not oCldSchc.LeggiConti(strWhere, valori.ToArray, dttConti) Then Return False
      If dttConti.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128650200000000001, "Nessun movimento trovato per la selezione impostata")))
        Return False
      End If
      Return LeggiConto(0, ds, dTot, strConto, strDescrConto)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Moves to the account at lPosition of the list (the form has set it: 0 the first, -1/+1 from the
  ''' current, 999999 the last; lModificatore the step), kept within the list, and reads its card.
  ''' </summary>
  Public Overridable Function CambiaConto(ByRef ds As DataSet, ByRef strConto As String, ByRef strDescrConto As String, ByRef dTot As Decimal, _
                                          ByVal lModificatore As Integer, ByVal bModuloCrm As Boolean, ByVal bIsCRMUser As Boolean, ByVal bIs15 As Boolean, _
                                          ByVal nCodcageAccdito As Integer, ByVal lIITtsubqcrm As Integer, ByRef lPosition As Integer) As Boolean
    Try
      If dttConti.Rows.Count = 0 Then Return False
      If lModificatore <= -999999 Then lPosition = 0
      If lModificatore >= 999999 Then lPosition = dttConti.Rows.Count - 1
      If lPosition < 0 Then lPosition = 0
      If lPosition > dttConti.Rows.Count - 1 Then lPosition = dttConti.Rows.Count - 1
      Return LeggiConto(lPosition, ds, dTot, strConto, strDescrConto)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The card of the account at nPos of dttConti, with its total.</summary>
  Public Overridable Function LeggiConto(ByVal nPos As Integer, ByRef ds As DataSet, ByRef dTot As Decimal, ByRef strConto As String, ByRef strDescrConto As String) As Boolean
    Dim valori As List(Of Object) = Nothing
    Dim strWhere As String = ComponiWhere(valori)
    Dim lConto As Integer = NTSCInt(dttConti.Rows(nPos)!an_conto)
    If Not oCldSchc.LeggiScheda(lConto, strWhere, valori.ToArray, ds) Then Return False
    dTot = 0
    For Each r As DataRow In ds.Tables("KEYMAG").Rows
      dTot += NTSCDec(r!Espr2)
    Next
    strConto = lConto.ToString
    strDescrConto = NTSCStr(dttConti.Rows(nPos)!an_descr1)
    Return True
  End Function
End Class
