''' <summary>
''' User-scoped settings of Settings.settings, read and written through My.Settings.
''' </summary>
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Assigns each loaded value to itself before a save: Mono writes an empty value for every
        ''' setting not assigned in the run. On .NET this changes nothing.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_DayMode() As Integer
            Get
                Return CType(Me("Pref_DayMode"), Integer)
            End Get
            Set
                Me("Pref_DayMode") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("SteelBlue")>
        Public Property Pref_CalendarDatesColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("Pref_CalendarDatesColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("Pref_CalendarDatesColor") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DarkRed")>
        Public Property Pref_CourtDatesColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("Pref_CourtDatesColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("Pref_CourtDatesColor") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property HasSavedPrefs() As Boolean
            Get
                Return CType(Me("HasSavedPrefs"), Boolean)
            End Get
            Set
                Me("HasSavedPrefs") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"), Boolean)
            End Get
            Set
                Me("UpgradeRequired") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_DefaultUnits() As Integer
            Get
                Return CType(Me("Pref_DefaultUnits"), Integer)
            End Get
            Set
                Me("Pref_DefaultUnits") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_DefaultN() As Integer
            Get
                Return CType(Me("Pref_DefaultN"), Integer)
            End Get
            Set
                Me("Pref_DefaultN") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_RollPolicy() As Integer
            Get
                Return CType(Me("Pref_RollPolicy"), Integer)
            End Get
            Set
                Me("Pref_RollPolicy") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_CountDir() As Integer
            Get
                Return CType(Me("Pref_CountDir"), Integer)
            End Get
            Set
                Me("Pref_CountDir") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Pref_UseToday() As Integer
            Get
                Return CType(Me("Pref_UseToday"), Integer)
            End Get
            Set
                Me("Pref_UseToday") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Pref_UseStartDay() As Boolean
            Get
                Return CType(Me("Pref_UseStartDay"), Boolean)
            End Get
            Set
                Me("Pref_UseStartDay") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.CourtDateCalc.My.MySettings
            Get
                Return Global.CourtDateCalc.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
