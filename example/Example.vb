''' <summary>
''' Prints the key=value pairs of the GB2312 file named by the first argument, in file order.
''' </summary>
Module Example
    Sub Main(ByVal args As String())
        Dim pair As String()
        For Each pair In FileTools.ReadTxtFileTo2DArray(args(0))
            Console.WriteLine(pair(0) & " = " & String.Join("=", pair, 1, pair.Length - 1))
        Next
    End Sub
End Module
