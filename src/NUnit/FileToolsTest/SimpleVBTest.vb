Imports NUnit.Framework

Namespace NUnit.FileToolsTest

    <TestFixture()> Public Class SimpleVBTest

        Private fValue1 As Integer
        Private fValue2 As Integer

        <Test()> Public Sub TestGetDirectory()

            Dim path As String = "c:\windows\hello.vb"
            Assert.AreEqual("c:\windows", FileTools.GetDirectory(path))
            ' The trailing backslash is cut, so the folder itself comes back.
            path = "c:\windows\"
            Assert.AreEqual("c:\windows", FileTools.GetDirectory(path))
        End Sub
    End Class

End Namespace
