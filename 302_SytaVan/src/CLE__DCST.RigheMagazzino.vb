' The lines of the warehouse document (or point of sale order) being entered, as the retail and
' sales screens hand them to the credit check beside dttMotrans (order lines).
Partial Public Class CLE__DCST
  ''' <summary>The rows of the warehouse document being entered (ec_* columns).</summary>
  Public dttMmtrans As DataTable = Nothing
End Class
