''' <summary>
''' Delegate signatures for the library's custom events, most pairing a sender with a specific
''' event-argument type.
''' </summary>
Public Delegate Sub VSDiagramBoxClicEventHandler(ByVal sender As Object, ByVal e As VSDiagramBoxClicEventArgs)
Public Delegate Sub VSDiagramLinkClicEventHandler(ByVal sender As Object, ByVal e As VSDiagramLinkClicEventArgs)
Public Delegate Sub VSFormatCellEventHandler(ByVal sender As Object, ByVal e As VSFormatCellEventArgs)
''' <summary>
''' The chosen colour is passed directly rather than wrapped in an argument object.
''' </summary>
Public Delegate Sub VSToolStripColorClickEventHandler(ByVal sender As Object, ByVal color As Color)
''' <summary>
''' With e passed ByRef, a handler can replace the argument object the raiser sees.
''' </summary>
Public Delegate Sub VSProcessingStepEventHandler(ByVal sender As Object, ByRef e As VSProcessingStepEventArgs)
''' <summary>
''' Both parameters are drag arguments, one for the source and one for the target, with no sender.
''' </summary>
Public Delegate Sub VSGridDragEventHandler(ByVal Source As VSGridDragEventArgs, ByVal Target As VSGridDragEventArgs)
Public Delegate Sub VSGridColumnMovedEventHandler(ByVal Sender As Object, ByVal e As VSGridColumnMovedEventArgs)
Public Delegate Sub VSCellPositionEventHandler(ByVal sender As Object, ByVal e As VSCellPositionEventArgs)
Public Delegate Sub VSCancelEventHandler(ByVal sender As Object, ByVal e As VSCancelEventArgs)
