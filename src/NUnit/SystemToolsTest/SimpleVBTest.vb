Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework

Namespace NUnit.SystemToolsTest

    <TestFixture()> Public Class SimpleVBTest

        ''' <summary>
        ''' The empty case comes first: under xvfb-run the display is new and nothing is copied yet.
        ''' </summary>
        <Test(), Apartment(ApartmentState.STA)> Public Sub TestGetClipBoardText()
            Assert.IsNull(SystemTools.GetClipBoardText())
            Clipboard.SetText("hello")
            Assert.AreEqual("hello", SystemTools.GetClipBoardText())
        End Sub

    End Class

End Namespace
