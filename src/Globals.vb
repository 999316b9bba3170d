Module Globals
    ' True while Calculate_CANParameters runs, so that the calls it causes return at once
    Public GL_CANIDCalculationactive As Boolean
End Module
