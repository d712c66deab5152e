''' <summary>AddHandler_CLE_Evento, with which a dialog that is handed an entity (076 FRMCSHLPG) hears its RemoteEvent.</summary>
Partial Public Class CLE__BASE
  Public Overridable Sub AddHandler_CLE_Evento(ByVal hEvento As NTSEventHandler)
    AddHandler RemoteEvent, hEvento
  End Sub
End Class
