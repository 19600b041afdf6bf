' The client of the service contract IDataSync: a duplex proxy whose callbacks go to the given InstanceContext.
Namespace ProjectNotify.ServiceReference1

    ''' <summary>
    ''' Every member forwards straight to MyBase.Channel, the typed IDataSync channel built by
    ''' DuplexClientBase. Apart from Register, CachedRefresh, LoginAsync and Logout, each operation
    ''' comes as a blocking call and an Async twin returning the channel's Task. Once the channel
    ''' has faulted, any call throws. frmMain calls CheckFault before each shown use of client.
    ''' </summary>
    Friend Class DataSyncClient
        Inherits System.ServiceModel.DuplexClientBase(Of IDataSync)
        Implements IDataSync

        ''' <summary>
        ''' callbackInstance wraps the object that receives the service's calls back to this client.
        ''' The binding must support duplex messaging for those callbacks to arrive.
        ''' </summary>
        Public Sub New(ByVal callbackInstance As System.ServiceModel.InstanceContext, ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(callbackInstance, binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' GetData returns nothing. Any data it triggers has to arrive through the callback
        ''' instance.
        ''' </summary>
        Public Sub GetData() Implements IDataSync.GetData
            MyBase.Channel.GetData()
        End Sub

        ''' <summary>
        ''' The returned Task completes when the channel finishes the call, and awaiting it surfaces
        ''' any communication error.
        ''' </summary>
        Public Function GetDataAsync() As System.Threading.Tasks.Task Implements IDataSync.GetDataAsync
            Return MyBase.Channel.GetDataAsync()
        End Function

        ''' <summary>
        ''' Both strings pass through unchanged; their format is fixed by the service side.
        ''' </summary>
        Public Sub Download(ByVal status As String, ByVal status_schema As String) Implements IDataSync.Download
            MyBase.Channel.Download(status, status_schema)
        End Sub

        Public Function DownloadAsync(ByVal status As String, ByVal status_schema As String) As System.Threading.Tasks.Task Implements IDataSync.DownloadAsync
            Return MyBase.Channel.DownloadAsync(status, status_schema)
        End Function

        Public Sub CancelDownload() Implements IDataSync.CancelDownload
            MyBase.Channel.CancelDownload()
        End Sub

        Public Function CancelDownloadAsync() As System.Threading.Tasks.Task Implements IDataSync.CancelDownloadAsync
            Return MyBase.Channel.CancelDownloadAsync()
        End Function

        ''' <summary>
        ''' frmMain builds catalogs as "ENT_ID;CAT_ID;CAT_NAME" records joined by '|', for example
        ''' "12;345;Chairs|12;346;Desks". force is True only after the force-delete confirmation.
        ''' </summary>
        Public Sub RemoveCatalogs(ByVal catalogs As String, ByVal force As Boolean) Implements IDataSync.RemoveCatalogs
            MyBase.Channel.RemoveCatalogs(catalogs, force)
        End Sub

        Public Function RemoveCatalogsAsync(ByVal catalogs As String, ByVal force As Boolean) As System.Threading.Tasks.Task Implements IDataSync.RemoveCatalogsAsync
            Return MyBase.Channel.RemoveCatalogsAsync(catalogs, force)
        End Function

        ''' <summary>
        ''' data is a '|'-joined list of ENT_IDs from the Advanced tab. It can be an empty string
        ''' when nothing is checked.
        ''' </summary>
        Public Sub RepairData(ByVal data As String) Implements IDataSync.RepairData
            MyBase.Channel.RepairData(data)
        End Sub

        Public Function RepairDataAsync(ByVal data As String) As System.Threading.Tasks.Task Implements IDataSync.RepairDataAsync
            Return MyBase.Channel.RepairDataAsync(data)
        End Function

        ''' <summary>
        ''' The ids travel as a single string, and status_number is sent unchanged.
        ''' </summary>
        Public Sub SetCatalogStatus(ByVal catalog_ids As String, ByVal status_number As Integer) Implements IDataSync.SetCatalogStatus
            MyBase.Channel.SetCatalogStatus(catalog_ids, status_number)
        End Sub

        Public Function SetCatalogStatusAsync(ByVal catalog_ids As String, ByVal status_number As Integer) As System.Threading.Tasks.Task Implements IDataSync.SetCatalogStatusAsync
            Return MyBase.Channel.SetCatalogStatusAsync(catalog_ids, status_number)
        End Function

        ''' <summary>
        ''' Register returns the service's string reply for systemName and blocks until that reply
        ''' arrives.
        ''' </summary>
        Public Function Register(ByVal systemName As String) As String Implements IDataSync.Register
            Return MyBase.Channel.Register(systemName)
        End Function

        ''' <summary>
        ''' CachedRefresh has only this blocking form, with no Async twin.
        ''' </summary>
        Public Sub CachedRefresh() Implements IDataSync.CachedRefresh
            MyBase.Channel.CachedRefresh()
        End Sub

        Public Function RegisterAsync(ByVal systemName As String) As System.Threading.Tasks.Task(Of String) Implements IDataSync.RegisterAsync
            Return MyBase.Channel.RegisterAsync(systemName)
        End Function

        ''' <summary>
        ''' Disconnect passes the system name, matching the name given to Register.
        ''' </summary>
        Public Sub Disconnect(ByVal systemName As String) Implements IDataSync.Disconnect
            MyBase.Channel.Disconnect(systemName)
        End Sub

        Public Function DisconnectAsync(ByVal systemName As String) As System.Threading.Tasks.Task Implements IDataSync.DisconnectAsync
            Return MyBase.Channel.DisconnectAsync(systemName)
        End Function

        ''' <summary>
        ''' The dictionary is handed to the channel as is, to be serialized for the service.
        ''' </summary>
        Public Sub SaveSettings(ByVal settings As System.Collections.Generic.Dictionary(Of String, String)) Implements IDataSync.SaveSettings
            MyBase.Channel.SaveSettings(settings)
        End Sub

        Public Function SaveSettingsAsync(ByVal settings As System.Collections.Generic.Dictionary(Of String, String)) As System.Threading.Tasks.Task Implements IDataSync.SaveSettingsAsync
            Return MyBase.Channel.SaveSettingsAsync(settings)
        End Function

        ''' <summary>
        ''' GetSettings returns the service's string-to-string settings as a new dictionary from the
        ''' reply.
        ''' </summary>
        Public Function GetSettings() As System.Collections.Generic.Dictionary(Of String, String) Implements IDataSync.GetSettings
            Return MyBase.Channel.GetSettings()
        End Function

        Public Function GetSettingsAsync() As System.Threading.Tasks.Task(Of System.Collections.Generic.Dictionary(Of String, String)) Implements IDataSync.GetSettingsAsync
            Return MyBase.Channel.GetSettingsAsync()
        End Function

        Public Sub MakeBusy() Implements IDataSync.MakeBusy
            MyBase.Channel.MakeBusy()
        End Sub

        Public Function MakeBusyAsync() As System.Threading.Tasks.Task Implements IDataSync.MakeBusyAsync
            Return MyBase.Channel.MakeBusyAsync()
        End Function

        ''' <summary>
        ''' Login exists only as an async call. Its Task yields the service's Boolean reply.
        ''' </summary>
        Public Function LoginAsync(ByVal data As String) As System.Threading.Tasks.Task(Of Boolean) Implements IDataSync.LoginAsync
            Return MyBase.Channel.LoginAsync(data)
        End Function

        ''' <summary>
        ''' Logout takes no arguments.
        ''' </summary>
        Public Sub Logout() Implements IDataSync.Logout
            MyBase.Channel.Logout()
        End Sub

        Public Function LogoutAsync() As System.Threading.Tasks.Task Implements IDataSync.LogoutAsync
            Return MyBase.Channel.LogoutAsync()
        End Function

        ''' <summary>
        ''' CheckDeprecation and CheckDeprecationInfo each return the service's string reply
        ''' unchanged.
        ''' </summary>
        Public Function CheckDeprecation() As String Implements IDataSync.CheckDeprecation
            Return MyBase.Channel.CheckDeprecation()
        End Function

        Public Function CheckDeprecationAsync() As System.Threading.Tasks.Task(Of String) Implements IDataSync.CheckDeprecationAsync
            Return MyBase.Channel.CheckDeprecationAsync()
        End Function

        Public Function CheckDeprecationInfo() As String Implements IDataSync.CheckDeprecationInfo
            Return MyBase.Channel.CheckDeprecationInfo()
        End Function

        Public Function CheckDeprecationInfoAsync() As System.Threading.Tasks.Task(Of String) Implements IDataSync.CheckDeprecationInfoAsync
            Return MyBase.Channel.CheckDeprecationInfoAsync()
        End Function

    End Class
End Namespace
