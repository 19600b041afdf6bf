' Stand-in for the Configura namespaces that ProjectNotify imports but of which it uses no member: one empty Friend module each, so each namespace exists.
Namespace Configura.Application.Update.Download
    Friend Module UpdateDownloadNamespace
    End Module
End Namespace
Namespace Configura.Download
    Friend Module DownloadNamespace
    End Module
End Namespace
Namespace Configura.Installer.Update
    Friend Module InstallerUpdateNamespace
    End Module
End Namespace
Namespace Configura.Lib.Xml
    Friend Module XmlNamespace
    End Module
End Namespace
Namespace Configura.Lib.String
    Friend Module StringNamespace
    End Module
End Namespace
Namespace Configura.Lib.Logging
    Friend Module LoggingNamespace
    End Module
End Namespace
Namespace Configura.Lib.Credentials.Legacy
    Friend Module LegacyNamespace
    End Module
End Namespace
Namespace Configura.Lib.Ribbon
    Friend Module RibbonNamespace
    End Module
End Namespace
