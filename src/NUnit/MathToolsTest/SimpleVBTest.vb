Imports NUnit.Framework

Namespace NUnit.MathToolsTest

    <TestFixture()> Public Class SimpleVBTest

        ''' <summary>
        ''' Covers the clamps: a zero dividend, a dividend over the divisor capped to it, and a zero
        ''' divisor treated as 1.
        ''' </summary>
        <Test()> Public Sub TestCalcPercent()

            Dim dividend As Integer = 0
            Dim divisor As Integer = 100

            Assert.AreEqual("0%", MathTools.CalcPercent(dividend, divisor))

            dividend = 101
            Assert.AreEqual("100%", MathTools.CalcPercent(dividend, divisor))
            Assert.AreEqual("50%", MathTools.CalcPercent(500, 1000))

            dividend = 1
            divisor = 0
            ' The divisor becomes 1, so 1 / 1 * 100 gives "100%".
            Assert.AreEqual("100%", MathTools.CalcPercent(dividend, divisor))


        End Sub

    End Class

End Namespace
