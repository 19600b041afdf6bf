Namespace MyDownloader.App.SingleInstancing

  ''' <summary>
  ''' Marking the type serializable lets instances be written out and rebuilt, with the message and
  ''' inner exception kept by the base Exception.
  ''' </summary>
  <Serializable()> _
  Public Class SingleInstancingException
    Inherits Exception
    
#Region "Constructors"
    
    Public Sub New()
      MyBase.New()
    End Sub
    
    Public Sub New(ByVal message As String)
      MyBase.New(message)
    End Sub
    
    ''' <summary>
    ''' Wraps a lower-level failure, so callers can catch this one type while the original error
    ''' stays reachable through InnerException.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal inner As Exception)
      MyBase.New(message, inner)
    End Sub
    
    ''' <summary>
    ''' Required for deserialization; without it, rebuilding this exception from serialized data
    ''' fails.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    
#End Region
    
  End Class

End Namespace
