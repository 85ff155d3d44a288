''' <summary>
''' Gives four kinds fixed integer codes, 0 through 3, in declaration order.
''' </summary>
Public Enum CubeTypes
    QuickDial = 0
    MediaHubMini = 1
    APLauncher = 2
    APLauncherOldFormat = 3
End Enum
