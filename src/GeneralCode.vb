''' <summary>
''' Number checks for the syntax check and the value prompts, and the wait used by the upload and
''' by Workstation.Send in TestMode.
''' </summary>
Public Module GeneralCode

    '************************************************************************
    'IsInteger function - True when the text is a whole number from min to max
    '************************************************************************
    Public Function IsInteger(ByVal text As String, ByVal min As Integer, ByVal max As Integer) As Boolean
        Dim Value As Integer

        If Not Integer.TryParse(text, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, Value) Then
            Return False
        End If
        Return Value >= min And Value <= max
    End Function

    '************************************************************************
    'Isdouble function - True when the text is a whole or decimal number from min to max
    '************************************************************************
    Public Function Isdouble(ByVal text As String, ByVal min As Double, ByVal max As Double) As Boolean
        Dim Value As Double

        ' Float alone, so "1,000" is refused rather than read as one thousand.
        If Not Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Value) Then
            Return False
        End If
        Return Value >= min And Value <= max
    End Function

    '************************************************************************
    'DelayMS sub - waits ms milliseconds while the window stays live
    '************************************************************************
    Public Sub DelayMS(ByVal ms As Integer)
        Dim Timer As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Do While Timer.ElapsedMilliseconds < ms
            Application.DoEvents()
        Loop
    End Sub

End Module
