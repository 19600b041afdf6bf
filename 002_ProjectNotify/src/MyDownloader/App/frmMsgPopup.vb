Namespace MyDownloader.App

''' <summary>
''' The newest title of the news feed (clsWeb.GetRSS fills lblRSSTitle). OK ("Read More") closes
''' with DialogResult.OK, on which GetRSS opens the item's link.
''' </summary>
Public Class frmMsgPopup

End Class

End Namespace
