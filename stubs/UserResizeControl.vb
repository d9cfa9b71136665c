' Stand-in for the UserResizeControl component (UserResizeControl.UserResizeControl); it does nothing.
Namespace UserResizeControl

    Public Class UserResizeControl
        Inherits System.ComponentModel.Component
    End Class

End Namespace
