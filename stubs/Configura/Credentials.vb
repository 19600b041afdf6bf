' Stand-in for Configura.Lib.Credentials: the sign-in and notifications ribbon buttons (plain stand-ins on the C1 stand-in's RibbonButton) and Crypto.
Imports System.Security.Cryptography
Imports System.Text
Imports C1.Win.Ribbon

Namespace Configura.Lib.Credentials
    ''' <summary>The signed-in user's button: shows the name, holds the profile and tells it in its tool tip.</summary>
    Public Class LoginButton
        Inherits RibbonButton
        Public Property AppName As String
        Public Property FullName As String
        Public Property Email As String
        Public Property UserImage As Image

        Public Sub LoadUserProfile(app As String, fullName As String, email As String, image As Image)
            Me.AppName = app
            Me.FullName = fullName
            Me.Email = email
            Me.UserImage = image
            ToolTip = fullName & vbCrLf & email
        End Sub
    End Class

    ''' <summary>Holds the notifications text the service sends and the theme it is shown in.</summary>
    Public Class NotificationsButton
        Inherits RibbonButton
        Public Property Notifications As String
        Public Property DarkMode As Boolean

        Public Sub LoadNotifications(json As String)
            Notifications = json
        End Sub

        Public Sub SetDarkMode(darkMode As Boolean)
            Me.DarkMode = darkMode
        End Sub
    End Class

    ''' <summary>AES with a placeholder key; the result is Base64 of the IV followed by the cipher text.</summary>
    Public NotInheritable Class Crypto
        Private Shared ReadOnly Key As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("placeholder-key"))

        Public Shared Function EncryptString(text As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = Key
                Using enc = aes.CreateEncryptor(), ms As New MemoryStream
                    ms.Write(aes.IV, 0, aes.IV.Length)
                    Using cs As New CryptoStream(ms, enc, CryptoStreamMode.Write)
                        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
                        cs.Write(data, 0, data.Length)
                    End Using
                    Return Convert.ToBase64String(ms.ToArray())
                End Using
            End Using
        End Function
    End Class
End Namespace
