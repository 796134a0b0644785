' Reads plain text from the Windows Forms clipboard, returning Nothing when the clipboard is empty
' or holds no text format.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Public Class SystemTools

    Public Shared Function GetClipBoardText() As String

        Dim mdata As IDataObject
        mdata = Clipboard.GetDataObject()
        If Not mdata Is Nothing AndAlso mdata.GetDataPresent(DataFormats.Text) Then
            Return mdata.GetData(DataFormats.Text)
        End If
        Return Nothing

    End Function


End Class
