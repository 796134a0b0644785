Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Drawing.Imaging

Public Class ToolKit

    Public Sub New()

    End Sub

End Class


Public Class TextTools

    ''' <summary>
    ''' Drops the last length characters, e.g. ("report.txt", 4) gives "report". A null or empty str,
    ''' or one shorter than length, gives "".
    ''' </summary>
    Public Shared Function CutStringTail(ByVal str As String, ByVal length As Integer) As String
        If str Is Nothing Or str = "" Then
            Return ""
        End If
        If str.Length >= length Then
            Return str.Substring(0, str.Length - length)
        End If
        Return ""
    End Function

    Public Class TextFormater
        ''' <summary>
        ''' Puts a backslash before each regular expression sign, so text can be matched literally.
        ''' </summary>
        Public Shared Function UnRegEx(ByVal text As String) As String
            Dim regularSign As String
            Dim i As Integer
            Dim newstr As String = text
            ' The backslash must stay first, or the backslashes added for later signs would be
            ' escaped again.
            regularSign = ("\{}()[].*+-|$^?")
            For i = 0 To regularSign.Length - 1
                newstr = newstr.Replace(regularSign.Chars(i), "\" & regularSign.Chars(i))
            Next
            Return newstr
        End Function

    End Class
End Class
