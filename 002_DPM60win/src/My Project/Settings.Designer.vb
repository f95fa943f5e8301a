Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Static addedHandler As Boolean
                If Not addedHandler Then
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                    addedHandler = True
                End If
                Return defaultInstance
            End Get
        End Property

        '選択されたCOMポート
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property comm() As String
            Get
                Return CType(Me("comm"), String)
            End Get
            Set(ByVal value As String)
                Me("comm") = value
            End Set
        End Property

    End Class

    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.DPM60_win.My.MySettings
            Get
                Return Global.DPM60_win.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
