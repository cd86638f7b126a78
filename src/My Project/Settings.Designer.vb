Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Mono writes a setting that was only read from its default as an empty value, which a
        ''' String setting reads back in place of its default; setting each value to itself before
        ''' saving writes every value in full.
        ''' </summary>
        Public Overrides Sub Save()
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
            MyBase.Save()
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("13.48851")> _
        Public Property myAtm() As Decimal
            Get
                Return CType(Me("myAtm"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myAtm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myDisplayUnits() As Integer
            Get
                Return CType(Me("myDisplayUnits"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("myDisplayUnits") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myDateFormat() As Integer
            Get
                Return CType(Me("myDateFormat"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("myDateFormat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myTimeFormat() As Integer
            Get
                Return CType(Me("myTimeFormat"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("myTimeFormat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("2")> _
        Public Property myTimeUnits() As Integer
            Get
                Return CType(Me("myTimeUnits"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("myTimeUnits") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("4")> _
        Public Property myDecPlaces() As Integer
            Get
                Return CType(Me("myDecPlaces"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("myDecPlaces") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property myPressAuto() As Boolean
            Get
                Return CType(Me("myPressAuto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("myPressAuto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property myTempAuto() As Boolean
            Get
                Return CType(Me("myTempAuto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("myTempAuto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property myTimeAuto() As Boolean
            Get
                Return CType(Me("myTimeAuto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("myTimeAuto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myPressMin() As Decimal
            Get
                Return CType(Me("myPressMin"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myPressMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")> _
        Public Property myPressMax() As Decimal
            Get
                Return CType(Me("myPressMax"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myPressMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myTempMin() As Decimal
            Get
                Return CType(Me("myTempMin"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myTempMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")> _
        Public Property myTempMax() As Decimal
            Get
                Return CType(Me("myTempMax"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myTempMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property myTimeMin() As Decimal
            Get
                Return CType(Me("myTimeMin"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myTimeMin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")> _
        Public Property myTimeMax() As Decimal
            Get
                Return CType(Me("myTimeMax"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("myTimeMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property myLoadDelta0() As Boolean
            Get
                Return CType(Me("myLoadDelta0"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("myLoadDelta0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("DejaVu Sans")> _
        Public Property myAnnFontName() As String
            Get
                Return CType(Me("myAnnFontName"), String)
            End Get
            Set(ByVal value As String)
                Me("myAnnFontName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Regular")> _
        Public Property myAnnFontType() As String
            Get
                Return CType(Me("myAnnFontType"), String)
            End Get
            Set(ByVal value As String)
                Me("myAnnFontType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("8")> _
        Public Property myAnnFontSize() As Single
            Get
                Return CType(Me("myAnnFontSize"), Single)
            End Get
            Set(ByVal value As Single)
                Me("myAnnFontSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("CustomSource")> _
        Public Property myAutoCmtLst() As Global.System.Windows.Forms.AutoCompleteSource
            Get
                Return CType(Me("myAutoCmtLst"), Global.System.Windows.Forms.AutoCompleteSource)
            End Get
            Set(ByVal value As Global.System.Windows.Forms.AutoCompleteSource)
                Me("myAutoCmtLst") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.cydaTo.My.MySettings
            Get
                Return Global.cydaTo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
