Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' This is user-scoped with a default of "0", and it is stored under the same key as the
        ''' property name. A change persists only after Save is called on the settings.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property 양한방설정() As String
            Get
                Return CType(Me("양한방설정"), String)
            End Get
            Set(value As String)
                Me("양한방설정") = value
            End Set
        End Property
    End Class
End Namespace
