Namespace MyDownloader.App.SingleInstancing

    ''' <summary>
    ''' The object a SingleInstanceProxy hands to other instances. The application framework of
    ''' My.Application does the single-instance work here, so nothing calls members on it.
    ''' </summary>
    Public Interface ISingleInstanceEnforcer
    End Interface

End Namespace
