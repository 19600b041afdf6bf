' Wraps a required ISingleInstanceEnforcer in a MarshalByRefObject, so remoting callers get a
' reference to this object rather than a copy. They reach the enforcer through the Enforcer
' property.
Namespace MyDownloader.App.SingleInstancing
    
    Friend Class SingleInstanceProxy
        Inherits MarshalByRefObject
        
#Region "Constructors"
        
        Public Sub New(ByVal enforcer As ISingleInstanceEnforcer)
            If enforcer Is Nothing Then
                Throw New ArgumentNullException("enforcer", "enforcer cannot be null.")
            End If
            
            m_enforcer = enforcer
        End Sub
        
#End Region
        
#Region "Properties"
        
        Private m_enforcer As ISingleInstanceEnforcer
        Public ReadOnly Property Enforcer() As ISingleInstanceEnforcer
            Get
                Return m_enforcer
            End Get
        End Property
        
#End Region
        
#Region "Public Methods"
        
        ''' <summary>
        ''' Returning Nothing gives the remoting lease an infinite lifetime, so the proxy is not
        ''' dropped after the default lease timeout.
        ''' </summary>
        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function
        
#End Region
        
    End Class
End Namespace
