' Stand-in for System.Windows.Threading.Dispatcher and DispatcherPriority (WindowsBase, whose BeginInvoke Mono does
' not implement): queued actions run in posting order on the Windows Forms message loop of the dispatcher's thread.
Namespace System.Windows.Threading

    Public Enum DispatcherPriority
        Background = 4
    End Enum

    Public NotInheritable Class Dispatcher
        <ThreadStatic> Private Shared _current As Dispatcher
        Private ReadOnly _poster As New Control

        Private Sub New()
            Dim h = _poster.Handle
        End Sub

        Public Shared ReadOnly Property CurrentDispatcher As Dispatcher
            Get
                If _current Is Nothing Then _current = New Dispatcher
                Return _current
            End Get
        End Property

        Public Sub BeginInvoke(method As [Delegate], priority As DispatcherPriority, ParamArray args() As Object)
            _poster.BeginInvoke(method, args)
        End Sub
    End Class

End Namespace
