Namespace Configuration
    ' My.Settings, My.Forms and My.Computer under the names that the forms use.
    Friend Module SettingsAccess
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.Settings
            End Get
        End Property
    End Module

    Friend Module AppServices
        Friend ReadOnly Property Forms() As My.MyProject.MyForms
            Get
                Return My.Forms
            End Get
        End Property

        Friend ReadOnly Property Computer() As My.MyComputer
            Get
                Return My.Computer
            End Get
        End Property
    End Module
End Namespace
