' Builds a diagnostic report after the program hits an error, shows it in a window, and lets the
' user save it and optionally post it to a web server before the process ends. A caller passes the
' failing method, file, line and a product code to ShowForm, which stores them and shows the form.
' The Load handler then reads paths from two INI files in the Windows folder, registration values
' from the current user's registry and machine details, and writes one labeled line per item into
' TextBox1. Both action buttons save TextBox1 to a log file, one also sends it, and a third
' toggles the window height.
Imports System
Imports Microsoft.Win32
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Text


Public Class ErrorReportForm
    ' INI File Declarations
    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ' End INI File Declarations
    Dim _getmethod As String
    Dim _getfile As String
    Dim _getline As String
    Dim _productcode As String
    ' INI Read File Function
    Private Function ReadINI(ByVal INIFile As String, ByVal Section As String, ByVal Key As String, ByVal sDefault As String) As String
        Dim Temp As New System.Text.StringBuilder(256)
        Dim Vals As Integer
        ' The API returns the number of characters copied, not counting the terminator, so zero
        ' means the key was missing and the default "" was used, or the value was empty.
        Vals = GetPrivateProfileString(Section, Key, sDefault, Temp, Temp.Capacity, INIFile)
        If Vals > 0 Then
            ' Cutting to Vals drops any unused buffer space after the copied text.
            Return Temp.ToString().Substring(0, Vals)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' The four properties only hold values set by ShowForm, which Load reads when it builds the
    ''' report.
    ''' </summary>
    Public Property getmethod() As String
        Get
            Return _getmethod
        End Get
        Set(ByVal value As String)
            _getmethod = value
        End Set
    End Property

    Public Property getfile() As String
        Get
            Return _getfile
        End Get
        Set(ByVal value As String)
            _getfile = value
        End Set
    End Property

    Public Property getline() As String
        Get
            Return _getline
        End Get
        Set(ByVal value As String)
            _getline = value
        End Set
    End Property

    Public Property productcode() As String
        Get
            Return _productcode
        End Get
        Set(ByVal value As String)
            _productcode = value
        End Set
    End Property

    Private Sub ErrorReportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 289 is the collapsed height; Button3 checks for exactly this value to decide which way
        ' to toggle.
        Me.Height = 289

        Dim PSINI As String
        PSINI = System.Environment.GetEnvironmentVariable("windir") & "\PSInstalledPointer.ini"
        Dim PSSymbols As String
        PSSymbols = System.Environment.GetEnvironmentVariable("windir") & "\PSSymbolsPointer.ini"
        Dim PSCatalogsInstalled As String
        Dim PSSymbolsInstalled As String
        Dim MFGSupportFiles As String
        Dim Symbols As String
        ' PSCatalogsInstalled is read from the first INI file, while the other three paths come
        ' from the second file under different sections; a missing entry gives an empty string.
        PSCatalogsInstalled = ReadINI(PSINI, "PSCatalogsInstalledINI", "PATH", "")
        PSSymbolsInstalled = ReadINI(PSSymbols, "PSCatalogsInstalledINI", "PATH", "")
        MFGSupportFiles = ReadINI(PSSymbols, "MfgSupportFiles", "PATH", "")
        Symbols = ReadINI(PSSymbols, "SyladsSymbols", "PATH", "")

        Dim interfaces As System.Net.NetworkInformation.NetworkInterface() = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        ' CreateSubKey opens the key or creates it if absent, so rk is usable even on a machine
        ' with no registration data.
        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\LanleVel\Registration")

        Dim ReportList As New ArrayList

        ReportList.Add("Date:" & DateTime.Now)
        ReportList.Add("Product:" & productcode)
        ReportList.Add("Error Message:" & getmethod & " in " & getfile & " at line " & getline)
        ReportList.Add("HW ID:" & "hw id")
        ReportList.Add("MAC:" & interfaces(0).GetPhysicalAddress().ToString)
        ReportList.Add("Windows Ver:" & My.Computer.Info.OSFullName)
        ReportList.Add("64-Bit:" & Environment.Is64BitOperatingSystem.ToString)
        ReportList.Add("NET Ver:" & Environment.Version.ToString)
        ReportList.Add("Memory:" & My.Computer.Info.TotalPhysicalMemory.ToString)
        ReportList.Add("Username:" & System.Environment.UserName)
        ReportList.Add("System:" & System.Environment.MachineName)
        ReportList.Add("Language:" & My.Computer.Info.InstalledUICulture.ToString)
        ReportList.Add("My Docs:" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments))
        ReportList.Add("PSCatalogsInstalled:" & PSCatalogsInstalled)
        ReportList.Add("PSSymbolsInstalled:" & PSSymbolsInstalled)
        ReportList.Add("MFGSupportFiles:" & MFGSupportFiles)
        ReportList.Add("Symbols:" & Symbols)
        ReportList.Add("Company ID:" & "Company ID")
        ' Registry values that are missing show as the text NULL in the report, whereas the name
        ' and email boxes below fall back to empty text.
        ReportList.Add("First Name:" & rk.GetValue("First Name", "NULL"))
        ReportList.Add("Last Name:" & rk.GetValue("Last Name", "NULL"))
        ReportList.Add("City:" & rk.GetValue("City", "NULL"))
        ReportList.Add("State:" & rk.GetValue("State", "NULL"))
        ReportList.Add("Zip:" & rk.GetValue("Zip", "NULL"))
        ReportList.Add("Country:" & rk.GetValue("Country", "NULL"))
        ReportList.Add("Phone:" & rk.GetValue("Business Phone", "NULL"))
        ReportList.Add("Email:" & rk.GetValue("Email", "NULL"))

        ' Each entry becomes one CRLF-terminated line, and this text is exactly what SaveLog
        ' writes and SendLog uploads.
        For Each r As Object In ReportList
            TextBox1.AppendText(r.ToString & vbCrLf)
        Next

        ' Prefills the name and email boxes, which SendLog posts as separate fields and the user
        ' may edit first.
        TextBox3.Text = rk.GetValue("First Name", "") & " " & rk.GetValue("Last Name", "")
        TextBox4.Text = rk.GetValue("Email", "")
        rk.Close()

    End Sub

    ''' <summary>
    ''' Saves before sending, so a local copy exists even when the upload fails; the process then
    ''' exits with code 1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveLog()
        SendLog()
        Environment.Exit(1)
    End Sub

    ''' <summary>
    ''' Same as the send button but skips the upload.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SaveLog()
        Environment.Exit(1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Toggles between 289 and 468; any other height, such as after the user resizes the
        ' window, is treated as expanded and collapses to 289.
        If Me.Height = 289 Then
            Button3.Text = "Hide Details"
            Me.Height = 468
        Else
            Button3.Text = "Show Details"
            Me.Height = 289
        End If
    End Sub

    Sub SaveLog()
        Dim logname As String
        Dim logpath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

        ' Logs are grouped in one subfolder per product code.
        Dim logfolder As String = logpath & "\LanleVel\Logs\" & productcode

        ' Parts are not zero-padded, so minute 5 gives "5" rather than "05", and two saves within
        ' the same second pick the same name and the second overwrites the first.
        logname = DateTime.Now.Year & "-" & DateTime.Now.Month & "-" & DateTime.Now.Day & "-" & DateTime.Now.Hour & "-" & DateTime.Now.Minute & "-" & DateTime.Now.Second & ".log"

        If Not (System.IO.Directory.Exists(logfolder)) Then
            System.IO.Directory.CreateDirectory(logfolder)
        End If

        ' False means overwrite, not append.
        My.Computer.FileSystem.WriteAllText(logfolder & "\" & logname, TextBox1.Text, False)

        System.Windows.Forms.Application.DoEvents()
    End Sub


    Sub SendLog()
        Try
            Dim report As String
            Dim response As String
            Dim bytes As Byte()

            report = TextBox1.Text
            bytes = Encoding.UTF8.GetBytes(report)
            ' The report is Base64-encoded and then URL-encoded below, so its line breaks and
            ' symbols survive the form post.
            report = Convert.ToBase64String(bytes)

            ' Posts five form fields: a is the current time, b the name box, c the email box, d
            ' TextBox2's text and e the encoded report.
            response = PHP("https://www.lanlevel.example/SELDALIA.php", "POST", "a=" & WebUtility.UrlEncode(CStr(DateTime.Now)) & "&b=" & WebUtility.UrlEncode(TextBox3.Text) & "&c=" & WebUtility.UrlEncode(TextBox4.Text) & "&d=" & WebUtility.UrlEncode(TextBox2.Text) & "&e=" & WebUtility.UrlEncode(report))

            ' PHP returns "ERROR" after already showing its own message box, so thanks are shown
            ' only when the post went through.
            If response <> "ERROR" Then MsgBox("Report Sent. Thanks for informing us.", vbInformation, "LanleVel")
        Catch ex As Exception
            MsgBox("Error Sending Report.", vbCritical, "LanleVel")
        End Try

    End Sub

    ''' <summary>
    ''' The values must be set before Show, because showing the form for the first time raises Load,
    ''' which reads them into the report.
    ''' </summary>
    Public Function ShowForm(ByVal ErrorMethod As String, ByVal ErrorFile As String, ByVal ErrorLine As String, ByVal ProgramProductCode As String) As Boolean

        getmethod = ErrorMethod
        getfile = ErrorFile
        getline = ErrorLine
        productcode = ProgramProductCode
        Me.Show()
        Return True
    End Function

    ''' <summary>
    ''' Sends data as a URL-encoded form body using the given method and returns the response text,
    ''' or "ERROR" after showing a message box if any step throws.
    ''' </summary>
    Public Function PHP(ByVal url As String, ByVal method As String, ByVal data As String)
        Dim request As WebRequest
        Dim dataStream As Stream = Nothing
        Dim webresp As WebResponse = Nothing
        Dim bytearray As Byte()
        Try
            request = WebRequest.Create(url)
            request.Method = method
            bytearray = Encoding.UTF8.GetBytes(data)
            request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength counts UTF-8 bytes, not characters, so it matches what is written.
            request.ContentLength = bytearray.Length
            dataStream = request.GetRequestStream()
            dataStream.Write(bytearray, 0, bytearray.Length)
            dataStream.Close()
            webresp = request.GetResponse()
            dataStream = webresp.GetResponseStream()
            Dim reader As New StreamReader(dataStream)
            Dim webtxt As String = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            webresp.Close()
            Return webtxt
        Catch ex As Exception
            ' ErrorToString returns the message of the error just caught; the URI-format message
            ' is matched word for word to give a hint about the missing scheme.
            Dim xError As String = ErrorToString()
            If xError = "Invalid URI: The format of the URI could not be determined." Then
                MsgBox("ERROR! Must have HTTP:// before the URL.")
            Else
                MsgBox(xError)
            End If
            Return "ERROR"
        Finally
            ' Closes the request or response stream and the response if an exception came before
            ' the closes in the Try block.
            If dataStream IsNot Nothing Then dataStream.Close()
            If webresp IsNot Nothing Then webresp.Close()
        End Try
    End Function

End Class
