Imports NUnit.Framework

Namespace NUnit.DataToolsTest

    <TestFixture()> Public Class SimpleVBTest

        ''' <summary>
        ''' An empty existing condition yields the new one alone; a non-empty one is joined to it
        ''' with " and ".
        ''' </summary>
        <Test()> Public Sub TestAddSqlCondition()
            Assert.AreEqual("a = 1", DataTools.AddSqlCondition("", "a = 1"))
            Assert.AreEqual("a = 1 and b = 2", DataTools.AddSqlCondition("a = 1", "b = 2"))
        End Sub

    End Class

End Namespace
