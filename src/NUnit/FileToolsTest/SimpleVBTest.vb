Imports System.IO
Imports System.Text
Imports NUnit.Framework

Namespace NUnit.FileToolsTest

    <TestFixture()> Public Class SimpleVBTest

        ''' <summary>
        ''' Holds the working folder saved in EnterTempFolder so that LeaveTempFolder can restore it
        ''' before deleting the temporary one.
        ''' </summary>
        Private oldDirectory As String
        ''' <summary>
        ''' Used to write the fixture files that the FileTools readers are expected to decode as
        ''' GB2312 text.
        ''' </summary>
        Private gb2312 As Encoding = Encoding.GetEncoding("gb2312")

        ''' <summary>
        ''' Each test works in a new temporary current folder, where a backslash path is a file name.
        ''' </summary>
        <SetUp()> Public Sub EnterTempFolder()
            oldDirectory = Environment.CurrentDirectory
            ' GetRandomFileName gives each test its own fresh folder, and every relative path the
            ' tests use resolves inside it.
            Environment.CurrentDirectory = Directory.CreateDirectory(System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())).FullName
        End Sub

        <TearDown()> Public Sub LeaveTempFolder()
            ' Switches back before deleting, so the temporary folder is not the current directory
            ' while it is removed; True also deletes any files a test left behind.
            Dim tempFolder As String = Environment.CurrentDirectory
            Environment.CurrentDirectory = oldDirectory
            Directory.Delete(tempFolder, True)
        End Sub

        <Test()> Public Sub TestGetDirectory()

            Dim path As String = "c:\windows\hello.vb"
            Assert.AreEqual("c:\windows", FileTools.GetDirectory(path))
            ' The trailing backslash is cut, so the folder itself comes back.
            path = "c:\windows\"
            Assert.AreEqual("c:\windows", FileTools.GetDirectory(path))
            ' An empty string, a bare file name and a name directly under a root backslash are all
            ' expected to give Nothing rather than an empty string.
            Assert.IsNull(FileTools.GetDirectory(""))
            Assert.IsNull(FileTools.GetDirectory("hello.vb"))
            Assert.IsNull(FileTools.GetDirectory("\hello.vb"))
        End Sub

        <Test()> Public Sub TestReadTxtFile()
            ' Writes UTF-16 little-endian with no byte order mark, so ReadTxtFile must still split
            ' this into the two lines.
            File.WriteAllLines("a.txt", New String() {"first", "second"}, New UnicodeEncoding(False, False))
            Assert.AreEqual(New String() {"first", "second"}, FileTools.ReadTxtFile("a.txt"))
            ' A zero-byte file must give an empty array, not Nothing.
            File.WriteAllBytes("empty.txt", New Byte() {})
            Assert.AreEqual(0, FileTools.ReadTxtFile("empty.txt").Length)
        End Sub

        <Test()> Public Sub TestReadTxtFileToArray()
            ' All the text is on a single line, so the backslash is what splits it into two items.
            File.WriteAllText("a.txt", "中文\文本", gb2312)
            Assert.AreEqual(New String() {"中文", "文本"}, FileTools.ReadTxtFileToArray("a.txt"))
        End Sub

        <Test()> Public Sub TestReadTxtFileTo2DArray()
            ' Lines starting with #, empty or whitespace-only lines, and lines without "=" are all
            ' dropped. Every "=" splits, so "url=a=b" becomes three parts.
            File.WriteAllLines("a.txt", New String() {"# 注释=1", "", "   ", "no pair", "名字=张三", "url=a=b"}, gb2312)
            Dim list As ArrayList = FileTools.ReadTxtFileTo2DArray("a.txt")
            Assert.AreEqual(2, list.Count)
            Assert.AreEqual(New String() {"名字", "张三"}, list(0))
            Assert.AreEqual(New String() {"url", "a", "b"}, list(1))
        End Sub

        <Test()> Public Sub TestWrite2DArrayToTxtFile()
            Dim list As New ArrayList
            list.Add(New String() {"名字", "张三"})
            list.Add(New String() {"city", "北京"})
            Assert.IsTrue(FileTools.Write2DArrayToTxtFile(list, "a.txt"))
            ' This is a round trip: the written file must read back as an equal list of arrays, in
            ' the same order.
            Assert.AreEqual(list, FileTools.ReadTxtFileTo2DArray("a.txt"))
        End Sub

        <Test()> Public Sub TestReadTxtFileToHashTable()
            ' The encoding is passed by name. The spaces around the key, the "=" and the value are
            ' expected to be trimmed away.
            File.WriteAllLines("a.txt", New String() {"#注释=1", "   ", " 名字 = 张三 "}, gb2312)
            Dim table As Hashtable = FileTools.ReadTxtFileToHashTable("a.txt", "gb2312")
            Assert.AreEqual(1, table.Count)
            Assert.AreEqual("张三", table("名字"))
        End Sub

        <Test()> Public Sub TestGetFileName()
            Dim path As String = "c:\windows\a.tar.gz"
            Assert.AreEqual("a.tar.gz", FileTools.GetFileName(path, FileTools.FILE_NAME_TYPE_FULL))
            ' The name is cut at its first dot, so "a.tar.gz" gives "a". Type 3 is not one of the
            ' two constants and gives Nothing.
            Assert.AreEqual("a", FileTools.GetFileName(path, FileTools.FILE_NAME_TYPE_WITHOUT_EXTENSION))
            Assert.IsNull(FileTools.GetFileName(path, 3))
        End Sub

        <Test()> Public Sub TestDeleteFileIn()
            Directory.CreateDirectory("dir")
            File.WriteAllText("dir/a.tmp", "")
            File.WriteAllText("dir/b.txt", "")
            Assert.IsTrue(FileTools.DeleteFileIn("dir", "*.tmp"))
            Assert.IsFalse(File.Exists("dir/a.tmp"))
            Assert.IsTrue(File.Exists("dir/b.txt"))
            ' A folder that does not exist gives False instead of throwing.
            Assert.IsFalse(FileTools.DeleteFileIn("missing", "*.tmp"))
        End Sub

        <Test()> Public Sub TestCheckFolder()
            ' "made\a.txt" has a folder part, so CheckFolder creates it and gives True. "a.txt"
            ' has none, so it gives False.
            Assert.IsTrue(FileTools.CheckFolder("made\a.txt"))
            Assert.IsTrue(Directory.Exists(FileTools.GetDirectory("made\a.txt")))
            Assert.IsFalse(FileTools.CheckFolder("a.txt"))
        End Sub

        <Test()> Public Sub TestMakeExtensionList()
            ' The list is split at semicolons, and each piece is trimmed of the space after the
            ' separator.
            Assert.AreEqual(New String() {"*.txt", "*.log"}, FileTools.MakeExtensionList("*.txt; *.log"))
        End Sub

        <Test()> Public Sub TestSentFileToRecycleBin()
            For Each name As String In New String() {"a.txt", "b.txt"}
                File.WriteAllText(name, name)
                FileTools.SentFileToRecycleBin(name)
                Assert.IsFalse(File.Exists(name))
                ' Each moved file must keep its contents under the fixed Recycled folder, so two
                ' different names must be able to sit there together.
                Assert.AreEqual(name, File.ReadAllText("c:\\Recycled\" & name))
            Next
            ' a.txt is already in the recycled folder, so the copy fails and the file stays.
            File.WriteAllText("a.txt", "new")
            FileTools.SentFileToRecycleBin("a.txt")
            Assert.AreEqual("new", File.ReadAllText("a.txt"))
        End Sub

        <Test()> Public Sub TestMoveFileToRecycled()
            For Each name As String In New String() {"a.txt", "b.txt"}
                File.WriteAllText(name, name)
                ' Unlike SentFileToRecycleBin, this call returns a result, and that result must be
                ' True on success.
                Assert.IsTrue(FileTools.MoveFileToRecycled(name))
                Assert.IsFalse(File.Exists(name))
                Assert.AreEqual(name, File.ReadAllText("C:\Recycled\" & name))
            Next
        End Sub
    End Class

End Namespace
