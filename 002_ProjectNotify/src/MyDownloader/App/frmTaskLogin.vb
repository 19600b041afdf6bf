' Declares the frmTaskLogin class, which defines no members here.
Namespace MyDownloader.App

Public Class frmTaskLogin

End Class

End Namespace
