''' <summary>
''' Handler signatures for message and status events; e is passed ByRef, so a handler can replace
''' the caller's argument object.
''' </summary>
Public Delegate Sub VMCMessageEventHandler(sender As Object, ByRef e As VMCMessageEventArgs)
Public Delegate Sub VMCStatusEventHandler(sender As Object, ByRef e As VMCStatusEventArgs)
