' Named source of SRT_TRACEBSTATS statistics that also inherits IResettable.
Option Strict Off

Friend Interface IStatisticsSource
    Inherits IResettable
    Function GetStatistics(ByVal Reset As Boolean) As zaldeTix.SRT.SRT_TRACEBSTATS
    Function GetName() As String
End Interface
