''' <summary>
''' The state shared by the main window, the painter, the monitor and the results form.
''' </summary>
Public Module AppState

    Public Engine As SlotStatistics = New SlotStatistics()

    Public TermsAccepted As Boolean
#If DEBUG Then
    Public DebugMode As Boolean = True      'デバッグ中
#Else
    Public DebugMode As Boolean = False
#End If
    Public BatchMode As Boolean
    Public QuietMode As Boolean
    Public SaveLog As Boolean
    Public FixedSeed As Boolean

    Public SeedBase As Integer
    Public PlayNo As Integer
    Public TargetGames As Integer
    Public GameNo As Integer
    Public Medals As Integer
    Public LastBonusGame As Integer
    Public BonusGameCount As Integer
    Public BonusMedals As Integer
    Public HitStreak As Integer
    Public MissStreak As Integer
    Public PlayerTotal As Integer
    Public RivalTotal As Integer
    Public LoopIndex As Integer

    ' Newest first: "BIG" or "REG", and the games before it in hundreds.
    Public BonusHistory As ArrayList = New ArrayList()
    Public BonusIntervals As ArrayList = New ArrayList()
    ' Medals after each game, games 1 to 10000.
    Public MedalHistory(10000) As Integer

End Module
