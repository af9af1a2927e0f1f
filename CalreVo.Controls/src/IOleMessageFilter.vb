' Declares the COM OLE message filter interface so a managed class can implement it and decide how
' incoming, rejected and pending COM calls are handled.
Imports System.Runtime.InteropServices

<ComImport(), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("00000016-0000-0000-C000-000000000046")>
Friend Interface IOleMessageFilter

    ''' <summary>
    ''' PreserveSig hands each integer result back unchanged rather than converting failures into
    ''' exceptions.
    ''' </summary>
    <PreserveSig()>
    Function HandleInComingCall(ByVal dwCallType As Integer, ByVal hTaskCaller As IntPtr, ByVal dwTickCount As Integer, ByVal lpInterfaceInfo As IntPtr) As Integer

    <PreserveSig()>
    Function RetryRejectedCall(ByVal hTaskCallee As IntPtr, ByVal dwTickCount As Integer, ByVal dwRejectType As Integer) As Integer

    <PreserveSig()>
    Function MessagePending(ByVal hTaskCallee As IntPtr, ByVal dwTickCount As Integer, ByVal dwPendingType As Integer) As Integer

End Interface
