' Draws a one-rectangle border around the visible clip area of a Graphics surface.
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Drawing

Public Class DrawTools
    Public Shared Sub DrawBorder(ByVal g As Graphics, ByVal color As Color, ByVal width As Integer)
        '先创建一个pen
        Dim pen As Pen = New Pen(color, width)

        '再创建一个rectangle作为边框 
        Dim rect As New Rectangle( _
                 CInt(g.VisibleClipBounds.X), _
                 CInt(g.VisibleClipBounds.Y), _
                 CInt(g.VisibleClipBounds.Width) - 1, _
                 CInt(g.VisibleClipBounds.Height) - 1 _
              )


        ' Width and height were reduced by one because DrawRectangle reaches one pixel past them,
        ' which keeps the right and bottom edges inside the clip.
        g.DrawRectangle(pen, rect)
        pen.Dispose()

    End Sub

End Class
