Imports System.Drawing
Imports NUnit.Framework

Namespace NUnit.DrawToolsTest

    <TestFixture()> Public Class SimpleVBTest

        ''' <summary>
        ''' On a white 10x10 bitmap, the one pixel border takes the outer ring and nothing else.
        ''' </summary>
        <Test()> Public Sub TestDrawBorder()
            Dim bitmap As New Bitmap(10, 10)
            Dim g As Graphics = Graphics.FromImage(bitmap)
            g.Clear(Color.White)
            DrawTools.DrawBorder(g, Color.Red, 1)
            g.Dispose()
            Dim x, y As Integer
            For x = 0 To 9
                For y = 0 To 9
                    Dim onBorder As Boolean = x = 0 Or y = 0 Or x = 9 Or y = 9
                    Assert.AreEqual(IIf(onBorder, Color.Red, Color.White).ToArgb, bitmap.GetPixel(x, y).ToArgb, "pixel " & x & "," & y)
                Next
            Next
        End Sub

    End Class

End Namespace
