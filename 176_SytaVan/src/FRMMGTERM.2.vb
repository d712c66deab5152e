Option Strict Off
Option Explicit On
Partial Public Class FRMMGTERM
	Inherits FRM__CHIL
End Class
