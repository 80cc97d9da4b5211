''' <summary>
''' Lists the three roll choices, Forward, Backward and None, as enumeration values.
''' </summary>
Public Enum RollPolicy
    Forward
    Backward
    None
End Enum
