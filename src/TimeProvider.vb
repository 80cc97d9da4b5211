''' <summary>
''' The one place the licence and demo code reads the clock.
''' </summary>
Public Module TimeProvider
    Public ReadOnly Property UtcNow As DateTime
        Get
            Return DateTime.UtcNow
        End Get
    End Property
End Module
