' Stand-in for DevExpress XtraEditors (DevExpress.XtraEditors): panel, label and button built on the Windows Forms
' controls; the designer-only Appearance and ImageOptions settings are stored and otherwise ignored.

Namespace DevExpress.XtraEditors

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class AppearanceObject
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class SimpleButtonImageOptions
        Public Property Image As Image
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ImageOptions As New SimpleButtonImageOptions
    End Class

End Namespace
