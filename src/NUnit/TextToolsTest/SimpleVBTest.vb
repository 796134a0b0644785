Imports System.Text.RegularExpressions
Imports NUnit.Framework

Namespace NUnit.TextToolsTest

    <TestFixture()> Public Class SimpleVBTest

        <Test()> Public Sub TestCutStringTail()
            ' Removes the given number of characters from the end: "report.txt" has 10, and
            ' cutting 4 leaves "report".
            Assert.AreEqual("report", TextTools.CutStringTail("report.txt", 4))
            Assert.AreEqual("", TextTools.CutStringTail(Nothing, 4))
            Assert.AreEqual("", TextTools.CutStringTail("", 4))
            ' Null, empty and too-short input all give an empty string.
            Assert.AreEqual("", TextTools.CutStringTail("ab", 4))
        End Sub

        <Test()> Public Sub TestUnRegEx()
            ' Anchored by ^ and $, the match passes only if UnRegEx makes every character here
            ' match itself.
            Dim text As String = "a\{}()[].*+-|$^?b"
            Assert.IsTrue(Regex.IsMatch(text, "^" & TextTools.TextFormater.UnRegEx(text) & "$"))
        End Sub

    End Class

End Namespace
