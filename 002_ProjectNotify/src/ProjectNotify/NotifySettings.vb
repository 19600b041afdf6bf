' The settings the ProjectNotify form reads, in the same settings class as the rest (My.Settings).

Namespace MyDownloader.App

    Partial Friend NotInheritable Class Settings

        ''' <summary>
        ''' Each property reads and writes through the settings indexer using its own name as the
        ''' key, so the string must match the property name exactly. The default text applies until
        ''' a per-user value is saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>  _
        Public Property svr_address() As String
            Get
                ' The stored value already has the property's type, so CType only unboxes it here
                ' and in every other getter.
                Return CType(Me("svr_address"),String)
            End Get
            Set
                Me("svr_address") = value
            End Set
        End Property
        
        ''' <summary>
        ''' The service port defaults to 8730 and the client port to 8731, so the two default to
        ''' different numbers.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8730")>  _
        Public Property svr_port() As Integer
            Get
                Return CType(Me("svr_port"),Integer)
            End Get
            Set
                Me("svr_port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8731")>  _
        Public Property client_port() As Integer
            Get
                Return CType(Me("client_port"),Integer)
            End Get
            Set
                Me("client_port") = value
            End Set
        End Property
        
        ''' <summary>
        ''' SetIcons and the loading view read this flag to pick the W or B resource variants.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property isDarkTheme() As Boolean
            Get
                Return CType(Me("isDarkTheme"),Boolean)
            End Get
            Set
                Me("isDarkTheme") = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other flags here, it starts False, and only ShowStatus defaults to True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property isDebug() As Boolean
            Get
                Return CType(Me("isDebug"),Boolean)
            End Get
            Set
                Me("isDebug") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property group_installed() As Boolean
            Get
                Return CType(Me("group_installed"),Boolean)
            End Get
            Set
                Me("group_installed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property group_data_bycat() As Boolean
            Get
                Return CType(Me("group_data_bycat"),Boolean)
            End Get
            Set
                Me("group_data_bycat") = value
            End Set
        End Property
        
        ''' <summary>
        ''' The default "0, 0" is converted into an empty 0 by 0 Size, not into a null value.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property WindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("WindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("WindowSize") = value
            End Set
        End Property
        
        ''' <summary>
        ''' An integer default of 0 is stored until a size is saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SplitterSize() As Integer
            Get
                Return CType(Me("SplitterSize"),Integer)
            End Get
            Set
                Me("SplitterSize") = value
            End Set
        End Property
        
        ''' <summary>
        ''' This setting is typed String, so its default is the text "False", not a Boolean.
        ''' Comparisons have to treat it as text.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property isUpgraded() As String
            Get
                Return CType(Me("isUpgraded"),String)
            End Get
            Set
                Me("isUpgraded") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property isLicenseAgreed() As Boolean
            Get
                Return CType(Me("isLicenseAgreed"),Boolean)
            End Get
            Set
                Me("isLicenseAgreed") = value
            End Set
        End Property
        
        ''' <summary>
        ''' ShowStatus is the only flag here whose default is True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowStatus() As Boolean
            Get
                Return CType(Me("ShowStatus"),Boolean)
            End Get
            Set
                Me("ShowStatus") = value
            End Set
        End Property

    End Class
End Namespace
