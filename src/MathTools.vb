''' <summary>
''' Formats a ratio as a whole-number percent string, capping it at 100% and treating a non-positive
''' divisor as 1.
''' </summary>
Public Class MathTools
    Public Shared Function CalcPercent(ByVal dividend As Integer, ByVal divisor As Integer) As String
        If divisor > 0 AndAlso dividend > divisor Then
            dividend = divisor
        End If
        If divisor <= 0 Then
            divisor = 1
        End If
        Return CInt(dividend / divisor * 100).ToString & "%"
    End Function
End Class
