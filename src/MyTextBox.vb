Imports System.Globalization

' A numeric text box; NumericValue and NumericValueInteger follow its Text.
Public Class MyTextBox
    Inherits TextBox

    Public Property ArrowsIncrement As Double
    Public Property BackColor_Over As Color
    Public Property Increment As Double
    Public Property MaxValue As Double
    Public Property MinValue As Double
    Public Property RectangleColor As Color
    Public Property RectangleStyle As ButtonBorderStyle
    Public Property RoundingStep As Double
    Public Property ShadowColor As Color

    Public Property NumericValue As Double
        Get
            ' Val reads the leading number with "." as decimal point whatever the culture:
            ' "12.5kg" gives 12.5 and "abc" gives 0; MinValue and MaxValue are not applied.
            Return Val(Text)
        End Get
        Set(value As Double)
            ' Invariant culture writes "." so Val reads it back.
            Text = value.ToString(CultureInfo.InvariantCulture)
        End Set
    End Property

    Public Property NumericValueInteger As Integer
        Get
            ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4.
            Return CInt(NumericValue)
        End Get
        Set(value As Integer)
            Text = value.ToString(CultureInfo.InvariantCulture)
        End Set
    End Property
End Class
