' Declares Windows Installer calls for reading an MSI database: open it, open and execute a view,
' fetch records, read string fields, then close the view and every handle.
Imports System.Text

Namespace MyDownloader.App
    Public Class clsMSI
        Public Declare Auto Function MsiOpenDatabase Lib "msi" (ByVal path As String, ByVal persistMode As Integer, ByRef handle As IntPtr) As Integer
        Public Declare Auto Function MsiDatabaseOpenView Lib "msi" (ByVal database As IntPtr, ByVal query As String, ByRef view As IntPtr) As Integer
        Public Declare Auto Function MsiViewExecute Lib "msi" (ByVal view As IntPtr, ByVal record As IntPtr) As Integer
        Public Declare Auto Function MsiViewFetch Lib "msi" (ByVal view As IntPtr, ByRef record As IntPtr) As Integer
        Public Declare Auto Function MsiViewClose Lib "msi" (ByVal view As IntPtr) As Integer
        Public Declare Function MsiCloseHandle Lib "msi" (ByVal handle As IntPtr) As Integer
        ''' <summary>
        ''' valueSize counts characters: pass the StringBuilder capacity in, and the string length
        ''' comes back; too small a buffer returns ERROR_MORE_DATA.
        ''' </summary>
        Public Declare Auto Function MsiRecordGetString Lib "msi" (ByVal record As IntPtr, ByVal field As UInteger, ByVal value As StringBuilder, ByRef valueSize As UInteger) As Integer

    End Class
End Namespace
