''' <summary>
''' The program's start: hands changelang to the C# windows, puts the saved language's captions on
''' them once and runs the application.
''' </summary>
Module Program
    Sub Main(args As String())
        Updater.UpdateTexts = AddressOf The_Padlock.changelang
        The_Padlock.changelang()
        AppHost.Application.Run(args)
    End Sub
End Module

Namespace The_Padlock.My
    ''' <summary>My.Settings, as changelang reads it: the store that LockerModule.Preferences holds.</summary>
    <HideModuleName>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As MySettings
            Get
                Return LockerModule.Preferences
            End Get
        End Property
    End Module
End Namespace
