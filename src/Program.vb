''' <summary>
''' The program's start: puts the saved language's captions on the windows once, hands changelang
''' to the C# windows for those made anew, and runs the application. Applied before it is handed
''' over, changelang makes the five windows without running again for each of them.
''' </summary>
Module Program
    Sub Main(args As String())
        The_Padlock.changelang()
        Updater.UpdateTexts = AddressOf The_Padlock.changelang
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
