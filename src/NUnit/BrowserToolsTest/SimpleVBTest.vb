Imports Microsoft.Win32
Imports NUnit.Framework

Namespace NUnit.BrowserToolsTest

    ''' <summary>
    ''' Each test writes under HKEY_CURRENT_USER; SetUp makes the parent keys the code under test
    ''' opens, and TearDown deletes what the tests wrote, so each run starts from the same state.
    ''' </summary>
    <TestFixture()> Public Class SimpleVBTest

        Const REG_KEY_IE As String = "Software\Microsoft\Internet Explorer\"
        Const GUID As String = "{151FCCBB-9522-460e-8C45-1E504FB1D5F7}"

        ''' <summary>
        ''' Creates what an installed Internet Explorer holds and New BrowserTools opens.
        ''' </summary>
        <SetUp()> Public Sub CreateIEKeys()
            ' CreateSubKey opens the key if it already exists, so this is harmless on a machine
            ' that has it, and Close drops the handle at once.
            Registry.CurrentUser.CreateSubKey(REG_KEY_IE & "MenuExt").Close()
            Registry.CurrentUser.CreateSubKey(REG_KEY_IE & "Extensions\CmdMapping").Close()
        End Sub

        <TearDown()> Public Sub DeleteWrittenKeys()
            ' Passing False avoids an exception when a test failed before it wrote the key.
            Registry.CurrentUser.DeleteSubKeyTree(REG_KEY_IE & "MenuExt\ToolKitsTest", False)
            Registry.CurrentUser.DeleteSubKeyTree(REG_KEY_IE & "Extensions\" & GUID, False)
            ' Opened writable because DeleteValue needs it; removing NextId matters because
            ' TestCreateToolbarIcon expects 0 when CmdMapping has no NextId.
            Dim cmdMapping As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY_IE & "Extensions\CmdMapping", True)
            cmdMapping.DeleteValue(GUID, False)
            cmdMapping.DeleteValue("NextId", False)
            cmdMapping.Close()
        End Sub

        <Test()> Public Sub TestCreateIEMenuExItem()
            Dim browserTools As New BrowserTools
            browserTools.CreateIEMenuExItem("ToolKitsTest", "open.html", IEMenuCondition.Image)
            Dim item As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY_IE & "MenuExt\ToolKitsTest")
            Assert.AreEqual("open.html", item.GetValue(""))
            Assert.AreEqual(2, item.GetValue("context"))
            ' Calling again with the same name rewrites the existing item, so context now holds
            ' the Or of both flags, 48.
            browserTools.CreateIEMenuExItem("ToolKitsTest", "open.html", IEMenuCondition.SelectedText Or IEMenuCondition.Anchor)
            item = Registry.CurrentUser.OpenSubKey(REG_KEY_IE & "MenuExt\ToolKitsTest")
            Assert.AreEqual(48, item.GetValue("context"))
        End Sub

        ''' <summary>
        ''' The GUID maps to 0 while CmdMapping has no NextId, and to NextId once it has one.
        ''' </summary>
        <Test()> Public Sub TestCreateToolbarIcon()
            Dim browserTools As New BrowserTools
            browserTools.CreateToolbarIcon()
            Dim icon As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY_IE & "Extensions\" & GUID)
            Assert.AreEqual("hello", icon.GetValue("MenuText"))
            Assert.AreEqual("./skin/icon/plaintext.ico", icon.GetValue("Icon"))
            Assert.AreEqual("./skin/icon/notebook.ico", icon.GetValue("HotIcon"))
            ' Kept open across the second call; GetValue reads the registry when it is called, so
            ' it sees the value the second call writes.
            Dim cmdMapping As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY_IE & "Extensions\CmdMapping", True)
            Assert.AreEqual(0, cmdMapping.GetValue(GUID))
            cmdMapping.SetValue("NextId", 7)
            browserTools.CreateToolbarIcon()
            Assert.AreEqual(7, cmdMapping.GetValue(GUID))
        End Sub

    End Class

End Namespace
