''' <summary>
''' Names three direction choices (forward, reverse or both), numbered zero to two.
''' </summary>
Public Enum Direction
    Forward = 0
    Reverse = 1
    Both = 2
End Enum
