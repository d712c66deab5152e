Option Strict Off
Option Explicit On

''' <summary>What the three database descriptions share: the provider type, connection, server and login.</summary>
<Serializable()> Public Class CLA__DBAS
  Public Nome As String = ""
  Public ServerDB As String = ""
  Public NomeUt As String = ""
  Public PwdUt As String = ""
  Public Tipo As String = ""
  Public Connect As String = ""
  Public SQLUnicode As Boolean = False
  Public QueryTimeOut As Integer = 30
  Public Release As Integer = 0
End Class

''' <summary>The company database.</summary>
<Serializable()> Public Class CLE__DB
  Inherits CLA__DBAS
  Public IntegrSec As Boolean = False
  Public Ditta As String = ""
  Public SQLServerVersion As String = ""
  Public dttOrderTbl As DataTable = Nothing
End Class

''' <summary>The procedure's own database (DBPRC).</summary>
<Serializable()> Public Class CLE__DBAP
  Inherits CLA__DBAS
  Public dttDalconf As DataTable = Nothing
End Class

''' <summary>The combined database.</summary>
<Serializable()> Public Class CLE__DBCMB
  Inherits CLA__DBAS
End Class
