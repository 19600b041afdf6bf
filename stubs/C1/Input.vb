' Stand-in for the C1 component library: the numeric edit (a TextBox) and the date edit (a DateTimePicker). Written from the callers in ProjectNotify.
Imports System.Globalization

Namespace C1.Win.C1Input
    Public Enum VisualStyle
        Custom
        System
    End Enum

    Public Enum FormatTypeEnum
        [Default]
        GeneralNumber
    End Enum

    <Flags> Public Enum FormatInfoInheritFlags
        None = 0
    End Enum

    <Flags> Public Enum DropDownControlButtonFlags
        None = 0
    End Enum

    Public Class FormatInfo
        Public Property EmptyAsNull As Boolean
        Public Property FormatType As FormatTypeEnum
        Public Property Inherit As FormatInfoInheritFlags
        Public Property NullText As String
    End Class

    Public Class CalculatorSettings
        Public Property BackColor As Color
        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

    ''' <summary>A text box for numbers: only digits, sign and decimal separator can be typed; Value is the text as DataType.</summary>
    Public Class C1NumericEdit
        Inherits TextBox
        Implements ISupportInitialize
        Public ReadOnly Property Calculator As New CalculatorSettings
        ''' <summary>
        ''' DisplayFormat, EditFormat, NullText and FormatType are stored but never read in this
        ''' stub, so the text shows as typed or as Convert.ToString writes it; in the library these
        ''' format the shown value and show NullText for a null value.
        ''' </summary>
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public Property DataType As Type = GetType(Decimal)
        Public Property DisabledForeColor As Color
        Public Property FormatType As FormatTypeEnum
        Public Property GapHeight As Integer
        Public Property ImagePadding As Padding
        Public Property NullText As String
        ''' <summary>
        ''' VisibleButtons and Calculator have no effect here: this stub draws no buttons and no
        ''' drop-down calculator.
        ''' </summary>
        Public Property VisibleButtons As DropDownControlButtonFlags
        Public Property VisualStyleBaseStyle As VisualStyle

        ''' <summary>The text converted to DataType (DBNull when empty or not a number); setting it writes the text.</summary>
        Public Property Value As Object
            Get
                Try
                    Return Convert.ChangeType(Decimal.Parse(Text, CultureInfo.CurrentCulture), DataType, CultureInfo.CurrentCulture)
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
                    Return DBNull.Value
                End Try
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", Convert.ToString(value, CultureInfo.CurrentCulture))
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c OrElse CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Contains(e.KeyChar)) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace C1.Win.Calendar
    Public Class DateEditCalendar
        Public Property RightToLeft As RightToLeft
        Public Property VisualStyleBaseStyle As C1.Win.C1Input.VisualStyle
    End Class

    ''' <summary>A date/time picker; a custom format without a day part edits the time with up/down buttons.</summary>
    Public Class C1DateEdit
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public ReadOnly Property Calendar As New DateEditCalendar
        Public Property BorderStyle As BorderStyle
        Public Property DisabledForeColor As Color
        Public Property FormatType As C1.Win.C1Input.FormatTypeEnum
        Public Property GapHeight As Integer
        Public Property ImagePadding As Padding
        Public Property VisibleButtons As C1.Win.C1Input.DropDownControlButtonFlags
        Public Property VisualStyleBaseStyle As C1.Win.C1Input.VisualStyle

        Public Shadows Property CustomFormat As String
            Get
                Return MyBase.CustomFormat
            End Get
            Set(value As String)
                MyBase.CustomFormat = value
                Format = DateTimePickerFormat.Custom
                ShowUpDown = Not value.Contains("d")
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
