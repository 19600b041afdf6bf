' Declares the client's WCF contracts for a duplex, sessionful sync service: IDataSync lists the
' operations the client sends, and IDataSyncCallback lists the operations the service calls back
' on the client over the same session. Most outbound operations are one-way, so their outcome
' reaches the client only through callback messages such as progress reports, completion notices
' and error or info messages. Register, SaveSettings, GetSettings, Login, CheckDeprecation and
' CheckDeprecationInfo are request-reply and wait for a response. Most operations appear as a
' synchronous method plus a task-based method with the same Action, and WCF treats such a pair as
' one operation.
Option Strict On
Option Explicit On


Namespace ProjectNotify.ServiceReference1
    
    ''' <summary>
    ''' SessionMode.Required makes WCF reject a binding without session support when the channel is
    ''' built. CallbackContract ties IDataSyncCallback to this contract, so a duplex channel for it
    ''' needs an object that implements the callback interface. ConfigurationName is the name the
    ''' client endpoint in configuration must use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ServiceReference1.IDataSync", CallbackContract:=GetType(IDataSyncCallback), SessionMode:=System.ServiceModel.SessionMode.Required)>  _
    Friend Interface IDataSync
        
        ''' <summary>
        ''' IsOneWay means the call returns once the message is handed to the transport, with no
        ''' reply and no service fault reported to this caller. Anything GetData produces has to
        ''' come back through callback methods.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/GetData")>  _
        Sub [GetData]()
        
        ''' <summary>
        ''' Shares GetData's Action, so WCF merges the two methods into one operation. The Task
        ''' completes when the message is sent, not when the service has acted on it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/GetData")>  _
        Function [GetDataAsync]() As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' The two strings go to the service as given. Being one-way, the call cannot return an
        ''' error, so problems can only come back as callback messages or channel faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Download")>  _
        Sub [Download](ByVal status As String, ByVal status_schema As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Download")>  _
        Function [DownloadAsync](ByVal status As String, ByVal status_schema As String) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' One-way, so returning from this call does not mean the cancellation has taken effect.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/CancelDownload")>  _
        Sub [CancelDownload]()
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/CancelDownload")>  _
        Function [CancelDownloadAsync]() As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' catalogs is a single string; how several catalogs are packed into it is left to the
        ''' service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/RemoveCatalogs")>  _
        Sub [RemoveCatalogs](ByVal catalogs As String, ByVal force As Boolean)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/RemoveCatalogs")>  _
        Function [RemoveCatalogsAsync](ByVal catalogs As String, ByVal force As Boolean) As System.Threading.Tasks.Task
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/RepairData")>  _
        Sub [RepairData](ByVal data As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/RepairData")>  _
        Function [RepairDataAsync](ByVal data As String) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' catalog_ids travels as one string and status_number as a plain Integer, with no range
        ''' checked on the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/SetCatalogStatus")>  _
        Sub [SetCatalogStatus](ByVal catalog_ids As String, ByVal status_number As Integer)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/SetCatalogStatus")>  _
        Function [SetCatalogStatusAsync](ByVal catalog_ids As String, ByVal status_number As Integer) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' Request-reply: the caller blocks until the RegisterResponse message arrives and gets the
        ''' service's string back. Disconnect later takes the same systemName argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/Register", ReplyAction:="http://tempuri.org/IDataSync/RegisterResponse")>  _
        Function [Register](ByVal systemName As String) As String
        
        ''' <summary>
        ''' CachedRefresh has only a synchronous form in this contract, so a caller wanting a Task
        ''' has to wrap it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/CachedRefresh")>  _
        Sub [CachedRefresh]()
        
        ''' <summary>
        ''' Paired with Register through the same Action and ReplyAction, even though other members
        ''' sit between them. WCF matches on the Action, not on declaration order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/Register", ReplyAction:="http://tempuri.org/IDataSync/RegisterResponse")>  _
        Function [RegisterAsync](ByVal systemName As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Disconnect")>  _
        Sub [Disconnect](ByVal systemName As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Disconnect")>  _
        Function [DisconnectAsync](ByVal systemName As String) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' Returns nothing, yet it is request-reply because IsOneWay is not set. The caller waits
        ''' for the service's answer, so a fault raised by the service surfaces here as an
        ''' exception.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/SaveSettings", ReplyAction:="http://tempuri.org/IDataSync/SaveSettingsResponse")>  _
        Sub [SaveSettings](ByVal settings As System.Collections.Generic.Dictionary(Of String, String))
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/SaveSettings", ReplyAction:="http://tempuri.org/IDataSync/SaveSettingsResponse")>  _
        Function [SaveSettingsAsync](ByVal settings As System.Collections.Generic.Dictionary(Of String, String)) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' The returned dictionary is deserialised from the reply into a new object. Editing it
        ''' changes nothing on the service until it is passed to SaveSettings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/GetSettings", ReplyAction:="http://tempuri.org/IDataSync/GetSettingsResponse")>  _
        Function [GetSettings]() As System.Collections.Generic.Dictionary(Of String, String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/GetSettings", ReplyAction:="http://tempuri.org/IDataSync/GetSettingsResponse")>  _
        Function [GetSettingsAsync]() As System.Threading.Tasks.Task(Of System.Collections.Generic.Dictionary(Of String, String))
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/MakeBusy")>  _
        Sub [MakeBusy]()
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/MakeBusy")>  _
        Function [MakeBusyAsync]() As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' Login exists only in task-based form. With no ReplyAction given, WCF derives the default
        ''' one from the contract name and the operation name Login, dropping the Async suffix. The
        ''' Task completes with the Boolean from the reply. The LoginComplete, LoginErrored and
        ''' LoginStatus callbacks are separate one-way messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/Login")>  _
        Function [LoginAsync](ByVal data As String) As System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' This Action is also used by the callback Logout. WCF keeps the two apart because one
        ''' belongs to the outbound contract and the other to the callback contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Logout")>  _
        Sub [Logout]()
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Logout")>  _
        Function [LogoutAsync]() As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' CheckDeprecation and CheckDeprecationInfo have different Actions. They are distinct
        ''' operations even though both take no arguments and return a string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/CheckDeprecation", ReplyAction:="http://tempuri.org/IDataSync/CheckDeprecationResponse")>  _
        Function [CheckDeprecation]() As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/CheckDeprecation", ReplyAction:="http://tempuri.org/IDataSync/CheckDeprecationResponse")>  _
        Function [CheckDeprecationAsync]() As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/CheckDeprecationInfo", ReplyAction:="http://tempuri.org/IDataSync/CheckDeprecationInfoResponse")>  _
        Function [CheckDeprecationInfo]() As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDataSync/CheckDeprecationInfo", ReplyAction:="http://tempuri.org/IDataSync/CheckDeprecationInfoResponse")>  _
        Function [CheckDeprecationInfoAsync]() As System.Threading.Tasks.Task(Of String)
    End Interface
    
    ''' <summary>
    ''' Has no ServiceContractAttribute because WCF builds this contract from IDataSync's
    ''' CallbackContract setting. Every method is one-way, so the service does not wait for the
    ''' client's handler to finish.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Friend Interface IDataSyncCallback
        
        ''' <summary>
        ''' PushData and PushStatus have the same shape but different Actions, so WCF dispatches
        ''' their messages to different handlers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/PushData")>  _
        Sub [PushData](ByVal result As String, ByVal result_schema As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/PushStatus")>  _
        Sub [PushStatus](ByVal result As String, ByVal result_schema As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/TotalComplete")>  _
        Sub [TotalComplete]()
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/DeleteComplete")>  _
        Sub [DeleteComplete]()
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/RepairComplete")>  _
        Sub [RepairComplete]()
        
        ''' <summary>
        ''' Outbound one-way operations have no fault path, so ErrorMessage is one way the service
        ''' can report problems back to the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/ErrorMessage")>  _
        Sub [ErrorMessage](ByVal message As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/InfoMessage")>  _
        Sub [InfoMessage](ByVal message As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/BusyMessage")>  _
        Sub [BusyMessage](ByVal message As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/UpdateRequired")>  _
        Sub [UpdateRequired](ByVal message As String, ByVal filename As String)
        
        ''' <summary>
        ''' Because the Action is given explicitly, WCF dispatches by that URI rather than by the
        ''' method name, so the lowercase name must stay matched to the Action and not to naming
        ''' style.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/isBusy")>  _
        Sub [isBusy](ByVal _isBusy As Boolean)
        
        ''' <summary>
        ''' ImportProgress and ExtractingProgress share a signature. percentage is passed as
        ''' received, and no range is enforced here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/ImportProgress")>  _
        Sub [ImportProgress](ByVal entid As String, ByVal catid As String, ByVal percentage As Integer, ByVal filename As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/ExtractingProgress")>  _
        Sub [ExtractingProgress](ByVal entid As String, ByVal catid As String, ByVal percentage As Integer, ByVal filename As String)
        
        ''' <summary>
        ''' DownloadProgress adds downloadspeed as a string, so the service decides its formatting
        ''' and the handler receives it as text.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/DownloadProgress")>  _
        Sub [DownloadProgress](ByVal entid As String, ByVal catid As String, ByVal percentage As Integer, ByVal filename As String, ByVal downloadspeed As String)
        
        ''' <summary>
        ''' Sends counts rather than a percentage, so the handler computes the fraction itself. For
        ''' example, 3 completed of 12 total gives 25 percent, and a totaldownloads of zero must be
        ''' checked before dividing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/TotalProgress")>  _
        Sub [TotalProgress](ByVal completeddownloads As Integer, ByVal totaldownloads As Integer, ByVal filename As String, ByVal entid As String, ByVal catid As String, ByVal func As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/ImportsComplete")>  _
        Sub [ImportsComplete](ByVal importscompleted As Integer)
        
        ''' <summary>
        ''' Successes and errors arrive as separate counts, so a run with failures can still report
        ''' a nonzero downloadscompleted.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/DownloadsComplete")>  _
        Sub [DownloadsComplete](ByVal downloadscompleted As Integer, ByVal downloaderrors As Integer)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/PreparingDownloads")>  _
        Sub [PreparingDownloads]()
        
        ''' <summary>
        ''' LoginComplete arrives independently of the Boolean that LoginAsync returns, so the two
        ''' can arrive in either order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/LoginComplete")>  _
        Sub [LoginComplete](ByVal data As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/LoginErrored")>  _
        Sub [LoginErrored](ByVal message As String)
        
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/LoginStatus")>  _
        Sub [LoginStatus](ByVal message As String)
        
        ''' <summary>
        ''' Uses the same Action as IDataSync.Logout but travels from service to client, letting the
        ''' service end a login on its own.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(IsOneWay:=true, Action:="http://tempuri.org/IDataSync/Logout")>  _
        Sub [Logout]()
    End Interface
End Namespace
