Namespace My
    ''' <summary>
    ''' User settings. VerExplicacion decides whether Principal shows the welcome dialog Dialog1.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings), MySettings)

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")> _
        Public Property VerExplicacion() As Boolean
            Get
                Return CType(Me("VerExplicacion"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("VerExplicacion") = value
            End Set
        End Property
    End Class
End Namespace
