''' <summary>
''' What every screen shares: the ship and its upgrades, cash, the highest level opened, the last
''' level's score and kills, and the music.
''' </summary>
Public Module globalVariables
    Public currentship, speed, armor, damage, cash, level, score, killcount, songcount, songlength As Integer
    Public rockets, rocketson, songplaying As Boolean
End Module
