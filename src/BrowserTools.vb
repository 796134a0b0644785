' Registers Internet Explorer extensions for the current user by writing registry keys. Each
' instance opens the IE key and its writable Extensions subkey when it is constructed, and the
' methods share those handles. CreateToolbarIcon first records a command id for the fixed GUID
' under CmdMapping, then creates the GUID-named button key with its icon, text and visibility
' values. CreateIEMenuExItem adds a context-menu entry under MenuExt; its default value is the
' script path and its context value holds the combined IEMenuCondition flags.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Drawing

''' <summary>
''' Each value is a distinct bit so values combine with Or, e.g. SelectedText Or Anchor gives 48.
''' </summary>
Public Enum IEMenuCondition
    DefaultObject = 1
    Image = 2
    Control = 4
    Form = 8
    SelectedText = 16
    Anchor = 32
End Enum

Public Class BrowserTools


    Const REG_KEY_IE As String = "Software\Microsoft\Internet Explorer\"
    Const GUID As String = "{151FCCBB-9522-460e-8C45-1E504FB1D5F7}"

    Dim regKeyIE As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY_IE, False)
    Dim regKeyExtensions As RegistryKey = regKeyIE.OpenSubKey("Extensions", True)


    Private Function CreateGuid()
        Dim regKeyCmdMapping As RegistryKey = regKeyExtensions.OpenSubKey("CmdMapping", True)
        Dim nextId As Integer = CInt(regKeyCmdMapping.GetValue("NextId", 0))
        regKeyCmdMapping.SetValue(GUID, nextId)
        regKeyCmdMapping.Close()
    End Function

    Public Function Text_function()

        Dim filePath As String = "E:\DotNet\vb.net\NoteBook.NET\bin\skin\icon\Test.html"
        CreateIEMenuExItem("在新窗口中打开所有链接", filePath, IEMenuCondition.SelectedText Or IEMenuCondition.Anchor)

    End Function
    Public Function CreateIEMenuExItem(ByVal name As String, ByVal scriptPath As String, ByVal menuOption As IEMenuCondition)

        Dim regKeyMenuExt As RegistryKey = regKeyIE.OpenSubKey("MenuExt", True)
        ' CreateSubKey opens an existing key of the same name, so registering a name again
        ' overwrites its values.
        Dim regKeyMenuItem As RegistryKey = regKeyMenuExt.CreateSubKey(name)

        regKeyMenuItem.SetValue("", scriptPath)
        regKeyMenuItem.SetValue("context", CInt(menuOption))
        regKeyMenuItem.Close()
        regKeyMenuExt.Close()

    End Function

    Public Function CreateToolbarIcon()
        '先创建GUID
        CreateGuid()
        '插入外挂工具栏
        Dim regKeyToolbarIcon As RegistryKey = regKeyExtensions.CreateSubKey(GUID)

        regKeyToolbarIcon.SetValue("HotIcon", "./skin/icon/notebook.ico")

        regKeyToolbarIcon.SetValue("Icon", "./skin/icon/plaintext.ico")
        regKeyToolbarIcon.SetValue("MenuText", "hello")
        regKeyToolbarIcon.SetValue("Default Visible", "yes")
        regKeyToolbarIcon.SetValue("Clsid", "")
        regKeyToolbarIcon.SetValue("Script", "")
        regKeyToolbarIcon.Close()

    End Function

End Class
