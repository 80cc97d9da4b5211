''' <summary>
''' The base date every calculation counts from: today, or a date the user picked. Setting Mode or
''' CustomDate to a new value raises BaseDateChanged.
''' </summary>
Public Module DateContext
    Public Enum BaseDateMode
        Today
        Custom
    End Enum

    Public Event BaseDateChanged As EventHandler

    Private _mode As BaseDateMode = BaseDateMode.Today
    Private _customDate As Date = Date.Today

    Public Property Mode As BaseDateMode
        Get
            Return _mode
        End Get
        Set(value As BaseDateMode)
            If value = _mode Then Return
            _mode = value
            RaiseEvent BaseDateChanged(Nothing, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Date only; a time part is dropped.
    ''' </summary>
    Public Property CustomDate As Date
        Get
            Return _customDate
        End Get
        Set(value As Date)
            If value.Date = _customDate Then Return
            _customDate = value.Date
            RaiseEvent BaseDateChanged(Nothing, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Today's date in Today mode, CustomDate in Custom mode.
    ''' </summary>
    Public ReadOnly Property BaseDate As Date
        Get
            Return If(_mode = BaseDateMode.Custom, _customDate, Date.Today)
        End Get
    End Property
End Module
