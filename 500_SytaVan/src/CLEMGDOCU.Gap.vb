Option Strict Off
Option Explicit On

''' <summary>
''' The field correspondence of a fulfilment (141 CLEVEBOLL ImportaNote, ImportaOrdini and their linked
''' production commitments): the values of the source's fields (the note's or order's head and rows, the
''' linked commitment's rows) carried into fields of the new document's head and rows, by a mapping
''' chosen by the source's type, series, document type and account. A mapping is a table of rows
''' xx_campoorig (the source's column) and xx_campodest (the document's column), one for the head and
''' one for the rows. The program keeps no such configuration (no table, option or screen holds one):
''' the mappings are empty and nothing is carried unless a class derived from the entity gives them.
''' </summary>
Partial Public Class CLEMGDOCU
  ''' <summary>
  ''' The mappings for a source of type strTipork, series strSerie, document type nTipobf and account lConto:
  ''' dttTestata for the head, dttCorpo for the rows (xx_campoorig, xx_campodest); none is configured, both empty.
  ''' </summary>
  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione(ByVal strTipork As String, ByVal strSerie As String, ByVal nTipobf As Integer, ByVal lConto As Integer,
                                                                  ByRef dttTestata As DataTable, ByRef dttCorpo As DataTable) As Boolean
    Try
      dttTestata = NuovaCorrispondenzaCampi("TESTATA")
      dttCorpo = NuovaCorrispondenzaCampi("CORPO")
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The mappings for the commitments linked to a production order taken (strTipork/strSerie the commitment's,
  ''' nTipobf/lConto the source's): those of the commitment's type and series, as for any source. The callers
  ''' use the source's rows mapping when this gives none.
  ''' </summary>
  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione_ProduzioneCollegata(ByVal strTipork As String, ByVal strSerie As String, ByVal nTipobf As Integer, ByVal lConto As Integer,
                                                                                      ByRef dttTestata As DataTable, ByRef dttCorpo As DataTable) As Boolean
    Return GAP_GetCorrispondenzaCampi_Evasione(strTipork, strSerie, nTipobf, lConto, dttTestata, dttCorpo)
  End Function

  ''' <summary>
  ''' Carries into dtrTarget (the document's head when bTestata, else one of its rows) the fields of dtrSource
  ''' that the mapping dttCorrispondenza names: for each of its rows, xx_campoorig into xx_campodest, where
  ''' both columns exist. No mapping (Nothing or empty) carries nothing.
  ''' </summary>
  Public Overridable Function GAP_SetCorrispondenzaCampi_Evasione(ByVal bTestata As Boolean, ByVal dtrTarget As DataRow, ByVal dtrSource As DataRow,
                                                                  ByVal dttCorrispondenza As DataTable) As Boolean
    Try
      If dttCorrispondenza Is Nothing OrElse dtrTarget Is Nothing OrElse dtrSource Is Nothing Then Return True
      For Each dtrCorr As DataRow In dttCorrispondenza.Rows
        If dtrCorr.RowState = DataRowState.Deleted Then Continue For
        Dim strOrig As String = NTSCStr(dtrCorr!xx_campoorig).Trim
        Dim strDest As String = NTSCStr(dtrCorr!xx_campodest).Trim
        If Not dtrSource.Table.Columns.Contains(strOrig) OrElse Not dtrTarget.Table.Columns.Contains(strDest) Then Continue For
        dtrTarget(strDest) = dtrSource(strOrig)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>An empty mapping (xx_campoorig, xx_campodest) named strNome.</summary>
  Protected Overridable Function NuovaCorrispondenzaCampi(ByVal strNome As String) As DataTable
    Dim dtt As New DataTable(strNome)
    dtt.Columns.Add("xx_campoorig", GetType(String))
    dtt.Columns.Add("xx_campodest", GetType(String))
    Return dtt
  End Function
End Class
