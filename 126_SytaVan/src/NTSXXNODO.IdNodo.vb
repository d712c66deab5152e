' A member of NTSXXNODO that the document flow (167 NTSXXFLDO) uses.
Partial Class NTSXXNODO
  ''' <summary>The node id of the flow (TTFLDONOD.ttn_nodoid) the box shows.</summary>
  Public IDNodo As Integer = 0
End Class
