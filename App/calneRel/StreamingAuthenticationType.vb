' Lists streaming authentication modes with fixed, non-sequential values, from Direct at 0 to
' ManualURL at 200.
Namespace calneRel
Public Enum StreamingAuthenticationType
    Direct = 0
    [External] = 1
    Manual = 100
    ManualURL = 200
End Enum
End Namespace
