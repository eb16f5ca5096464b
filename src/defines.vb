''' <summary>
''' Shared global state: year bounds, station count and lists, day count, and a two-dimensional day
''' table.
''' </summary>
Module defines
    Public beginOfYear As Date
    Public endOfYear As Date
    Public stationCount As Int16
    Public numberOfDaysInYear As Int16
    Public stationNumList As Integer()
    Public stationDirList As Int16()
    Public dayTable As Integer(,)
End Module
