' Stand-in for the VB6 migration runtime (VBLibrary.Events): the event handler types of VB6
' events and the dispatchers that raise them by name on a component, ByRef values coming back.

Namespace VBLibrary.Events

    Public Delegate Sub VB6BooleanEventHandler(ByVal Value As Boolean)

    Public Delegate Sub VB6CancelEventHandler(ByRef Cancel As Boolean)

    Public Class VB6BooleanEventDispatcher
        Public Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByVal Value As Boolean)
            VB6Utils.DispatchEvent(sender, eventName, New Object() {Value})
        End Sub
    End Class

    Public Class VB6CancelEventDispatcher
        Public Shared Sub Raise(ByVal sender As IVB6Component, ByVal eventName As String, ByRef Cancel As Boolean)
            Dim args As Object() = New Object() {Cancel}
            VB6Utils.DispatchEvent(sender, eventName, args)
            Cancel = CBool(args(0))
        End Sub
    End Class

    ''' <summary>
    ''' Base of a component's own dispatcher: Dispatch turns the arguments back into a call of the
    ''' handler, which the Interceptor hands on.
    ''' </summary>
    Public MustInherit Class VB6EventDispatcherBase

        Public Property Interceptor As VB6EventInterceptor

        Public MustOverride Sub Dispatch(ByVal handler_ As System.Delegate, ByVal index_ As Short, ByVal ParamArray args_() As Object)

    End Class

    Public Class VB6EventInterceptor

        Private ReadOnly mDispatcher As VB6EventDispatcherBase
        Private ReadOnly mHandler As System.Delegate
        Private ReadOnly mIndex As Short

        Public Sub New(ByVal pDispatcher As VB6EventDispatcherBase, ByVal pHandler As System.Delegate, Optional ByVal pIndex As Short = -1)
            mDispatcher = pDispatcher
            mHandler = pHandler
            mIndex = pIndex
        End Sub

        Public Sub DispatchEvent(ByVal args() As Object)
            mDispatcher.Dispatch(mHandler, mIndex, args)
        End Sub

    End Class

End Namespace
