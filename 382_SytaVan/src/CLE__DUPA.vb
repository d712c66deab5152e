Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' The companies (the AZIENDE table of the procedure, dsShared, read with Apri) and the import of
''' data from one company database into another (078 FRM__IMPO, given this entity by its opener):
''' ImportaCheckConnection fixes the origin and the destination (AZIENDE rows), the rest works on
''' them through CLD__DUPA, on the base connection for the company in use and on a connection of
''' its own (az_adoconnect) for any other.
''' </summary>
Public Class CLE__DUPA
  Inherits CLE__BASE

  Public oCldDupa As CLD__DUPA

  Public strCodOrig As String = ""
  Public strCodDest As String = ""
  Public strConnOrig As String = ""
  Public strConnDest As String = ""
  Public bOrigCorrente As Boolean = False
  Public bDestCorrente As Boolean = False

  ''' <summary>
  ''' The tables each entry of the partial import (FRM__IMPO's list, by code) stands for, in the
  ''' order they are copied (they are emptied in the reverse one). "altretabel" is every table of
  ''' ORDERTBL that no entry names (CLD__DUPA.ImportaGetOrderTblTabelleComuni).
  ''' </summary>
  Public Overridable Function TabelleVoce(ByVal strCod As String) As String()
    Select Case strCod
      Case "tabpcon" : Return New String() {"tabgruc", "tabmast", "tabclas", "tabpcon", "anagpc", "tabtric", "mastric", "anptric", "vociric", "anpvric"}
      Case "anagen" : Return New String() {"anagen", "destgen", "anasto", "deststo"}
      Case "tabpaga" : Return New String() {"tabpaga", "pagalin"}
      Case "tabcovg" : Return New String() {"tabcovg", "tabcovp"}
      Case "tabvalu" : Return New String() {"tabvalu", "cambi"}
      Case "tabcauc" : Return New String() {"tabcauc", "caucsiv", "caucset"}
      Case "tabcace" : Return New String() {"tabgrce", "tabspce", "tabpuce", "tabcace"}
    End Select
    Return New String() {strCod}
  End Function

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__DUPA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldDupa = CType(ocldBase, CLD__DUPA)
    Return True
  End Function

  ''' <summary>The value of strParam (SERVER, DATABASE, UID ..., any case) in a connection string of key=value pairs; "" when it has none.</summary>
  Public Overridable Function EstraiParametroDaConnectionString(ByVal strConnect As String, ByVal strParam As String) As String
    For Each strCoppia As String In NTSCStr(strConnect).Split(";"c)
      Dim n As Integer = strCoppia.IndexOf("="c)
      If n > 0 AndAlso strCoppia.Substring(0, n).Trim.ToUpper = strParam.Trim.ToUpper Then Return strCoppia.Substring(n + 1).Trim
    Next
    Return ""
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
  End Sub

  ''' <summary>
  ''' Takes the origin and the destination (AZIENDE rows) of the import and checks that both
  ''' databases can be reached: the company in use through the base connection, another one
  ''' through its az_adoconnect. False, with the reason, when one cannot.
  ''' </summary>
  Public Overridable Function ImportaCheckConnection(ByVal dtrOrigine As DataRow, ByVal dtrDestinazione As DataRow) As Boolean
    Dim strCod As String = ""
    Try
      Dim strInUso As String = UCase(DirectCast(oApp.Db, CLA__DBAS).Nome)
      strCodOrig = NTSCStr(dtrOrigine!azcodaz)
      strCodDest = NTSCStr(dtrDestinazione!azcodaz)
      strConnOrig = NTSCStr(dtrOrigine!az_adoconnect)
      strConnDest = NTSCStr(dtrDestinazione!az_adoconnect)
      bOrigCorrente = (UCase(strCodOrig) = strInUso)
      bDestCorrente = (UCase(strCodDest) = strInUso)
      strCod = strCodOrig
      If Not bOrigCorrente Then oCldDupa.CheckConnectionAltroDB(strConnOrig)
      strCod = strCodDest
      If Not bDestCorrente Then oCldDupa.CheckConnectionAltroDB(strConnDest)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 138200000000000001, "Impossibile collegarsi al database dell'azienda |" & strCod & "|:" & vbCrLf & "|" & ex.Message & "|")))
      Return False
    End Try
  End Function

  ''' <summary>The order of the tables in the origin (ORDERTBL: ot_order, ot_nometab), for the whole import.</summary>
  Public Overridable Function ImportaGetOrderTbl(ByRef ds As DataSet) As Boolean
    Try
      Dim bOk As Boolean = oCldDupa.ImportaGetOrderTblTutteTabelle(ds, bOrigCorrente, strConnOrig)
      ds.Tables(ds.Tables.Count - 1).TableName = "ORDERTBL"
      Return bOk
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The release rows (rel_maior, rel_minor, rel_pers) of the origin (dttOrig) and of the destination (dttDest).</summary>
  Public Overridable Function CheckRelease(ByRef dttOrig As DataTable, ByRef dttDest As DataTable) As Boolean
    Try
      If Not oCldDupa.GetBusRelease(dttOrig, bOrigCorrente, strConnOrig) Then Return False
      Return oCldDupa.GetBusRelease(dttDest, bDestCorrente, strConnDest)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  Public Overridable Function GetValutaContoOrig() As String
    Return oCldDupa.GetValutaConto(bOrigCorrente, strConnOrig)
  End Function

  Public Overridable Function GetValutaContoDest() As String
    Return oCldDupa.GetValutaConto(bDestCorrente, strConnDest)
  End Function

  ''' <summary>Empties strTabella in the destination.</summary>
  Public Overridable Function ImportaDeleteTabella(ByVal strTabella As String) As Boolean
    Try
      Return oCldDupa.ImportaDeleteTabella(strTabella, bDestCorrente, strConnDest)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>Copies every row of strTabella from the origin into the destination. False when the copy fails (the rows of this call are undone).</summary>
  Public Overridable Function ImportaDaAltroDb(ByVal strTabella As String) As Boolean
    Try
      Return oCldDupa.ImportaDaAltroDb(strTabella, bOrigCorrente, strConnOrig, bDestCorrente, strConnDest)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The partial import of one entry of the list (strCod, see TabelleVoce): bSostituisci empties
  ''' its tables in the destination (rows still in use stay) and copies them whole, bSovrascrivi
  ''' copies them with the origin's row replacing the one of the same key, neither only adds the
  ''' rows whose key the destination lacks.
  ''' </summary>
  Public Overridable Function ElaboraTabella(ByVal strCod As String, ByVal bSostituisci As Boolean, ByVal bSovrascrivi As Boolean) As Boolean
    Try
      Dim strTabelle As New List(Of String)
      If strCod = "altretabel" Then
        Dim ds As DataSet = Nothing
        If Not oCldDupa.ImportaGetOrderTblTabelleComuni(ds, bOrigCorrente, strConnOrig) Then Return False
        For Each dtr As DataRow In ds.Tables(ds.Tables.Count - 1).Rows
          strTabelle.Add(NTSCStr(dtr!ot_nometab))
        Next
      Else
        strTabelle.AddRange(TabelleVoce(strCod))
      End If

      If bSostituisci Then
        For i As Integer = strTabelle.Count - 1 To 0 Step -1
          If Not oCldDupa.ImportaDeleteTabellaSingoleRighe(strTabelle(i), bDestCorrente, strConnDest) Then Return False
        Next
      End If
      For Each strTabella As String In strTabelle
        If Not oCldDupa.ImportaDaAltroDb(strTabella, bOrigCorrente, strConnOrig, bDestCorrente, strConnDest, "", bSostituisci Or bSovrascrivi, False) Then Return False
      Next
      ' The general records carry their numbering: it follows them.
      If strCod = "anagen" Then
        If Not oCldDupa.CancellaNumeratori("anagen", bOrigCorrente, strConnOrig, bDestCorrente, strConnDest, bSostituisci Or bSovrascrivi) Then Return False
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function
End Class
