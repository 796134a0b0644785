' Joins SQL condition fragments with "and" so a WHERE clause can be built one condition at a time.
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Drawing.Imaging

Public Class DataTools
    Public Shared Function AddSqlCondition(ByVal sql As String, ByVal condition As String) As String
        If sql = "" Then
            Return condition
        Else
            Return sql & " and " & condition
        End If
    End Function

End Class
