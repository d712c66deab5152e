''' <summary>
''' The highlight states of a flow node (NTSXXNODO.Picture): Lamp05_Green lights the node (9: its
''' picture goes to the highlighted one), Lamp05_None puts it back (10). No file defined it.
''' </summary>
Public Enum NTSColorNode
  Lamp05_Green = 9
  Lamp05_None = 10
End Enum
