Namespace My

    ''' <summary>
    ''' The user's settings, kept by the configuration system between runs.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        ' MyApplication's SaveMySettingsOnExit decides whether closing the program saves.
        Private Shared Sub AutoSaveSettings(ByVal sender As Object, ByVal e As EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' The hosts that the main window's host box suggests; Nothing until one is saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property AutoCompleteData() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("AutoCompleteData"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("AutoCompleteData") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Network_Toolset.My.MySettings
            Get
                Return Global.Network_Toolset.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
