Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>Members the stock handheld entities (055 CLERMPICK, 235 CLERMRICM) and the document forms call on CLEVEBOLL.</summary>
Partial Public Class CLEVEBOLL
  ''' <summary>Init as the stock handheld entities (235 CLERMRICM) call it: a table name, no remoting.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String) As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  ''' <summary>DuplicaDoc keeping the model of the document loaded (the form's and the picking's copy of a document).</summary>
  Public Overridable Function DuplicaDoc(ByVal strNewTipork As String, ByVal nNewAnno As Integer,
                                         ByVal strNewSerie As String, ByVal lNewNumord As Integer,
                                         ByVal lNewConto As Integer, ByVal nNewTipobf As Integer) As Boolean
    Return DuplicaDoc(strNewTipork, nNewAnno, strNewSerie, lNewNumord, lNewConto, nNewTipobf, NTSCStr(dttET.Rows(0)("et_modellidoc")))
  End Function
End Class
