Option Strict Off
Option Explicit On

Partial Public Class CLEORGSOR
  ''' <summary>The values of nOrdrig, the order of the rows on screen (074 FRMORGSOR_T): 0 row number, 1 article code, 2 description, 3 job order.</summary>
  Public Enum OrdRig As Integer
    Num = 0
    Ale = 1
    Des = 2
    Com = 3
  End Enum
End Class

Partial Public Class CLEORGSOR
  ''' <summary>
  ''' The movement rows another program left in motrans under instance lInstId for a new order
  ''' (074 FRMORGSOR_F, call "NUOV": the window copies them to the order's rows), in row order.
  ''' </summary>
  Public Overridable Function GetMotransDaGestNuov(ByVal lInstId As Integer, ByRef dttMotrans As DataTable) As Boolean
    Try
      dttMotrans = oCldGsor.OpenRecordsetPar("SELECT * FROM motrans WHERE codditt = @p0 AND instid = @p1 ORDER BY mo_riga",
                                             CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lInstId)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
