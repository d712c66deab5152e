''' <summary>
''' What the NTS controls (part 261) add to NTSEventArgs: a zoom handler sets ZoomHandled so that the
''' control skips its own standard zoom.
''' </summary>
Partial Public Class NTSEventArgs
  Public ZoomHandled As Boolean = False
End Class
