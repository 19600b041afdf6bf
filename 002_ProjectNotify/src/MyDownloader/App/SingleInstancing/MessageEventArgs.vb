' Carries one message object as event data, and it can never be Nothing. The class is marked
' Serializable so the arguments can be copied by serialization.
Namespace MyDownloader.App.SingleInstancing

  <Serializable()> _
  Public Class MessageEventArgs
    Inherits System.EventArgs
    
#Region "Fields"
    
    Private m_message As Object
    
#End Region
    
#Region "Constructors"
    
    Public Sub New(ByVal message As Object)
      ' Rejecting Nothing here means Message never returns Nothing.
      If message Is Nothing Then
        Throw New ArgumentNullException("message", "message cannot be null.")
      End If
      
      m_message = message
    End Sub
    
#End Region
    
#Region "Properties"
    
    Public ReadOnly Property Message() As Object
      Get
        Return m_message
      End Get
    End Property
    
#End Region
    
  End Class

End Namespace
