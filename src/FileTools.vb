' Reads and writes line-based text files and handles file paths. The key=value readers skip blank
' lines and lines starting with "#" and split on "=". Write2DArrayToTxtFile writes pairs back as
' "key=value", so a list read by ReadTxtFileTo2DArray can be saved again. Most readers report
' errors with a message box and return Nothing. GetDirectory feeds CheckFolder, and the
' FILE_NAME_TYPE fields select what GetFileName returns.
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Text
Imports System.Drawing.Imaging

Public Class FileTools
    ''' <summary>
    ''' GetFileName compares nameType with these: 1 gives the full name, 2 gives the name without
    ''' its extension.
    ''' </summary>
    Public Shared FILE_NAME_TYPE_FULL As Integer = 1
    Public Shared FILE_NAME_TYPE_WITHOUT_EXTENSION As Integer = 2

    Public Shared Function ReadTxtFile(ByVal path As String) As String()

        ' Reads as UTF-16 (Encoding.Unicode), unlike the gb2312 readers below.
        Dim reader As New StreamReader(path, System.Text.Encoding.Unicode)
        Dim list As New ArrayList
        Dim eachString As String = reader.ReadLine()

        While Not eachString Is Nothing

            list.Add(eachString)
            eachString = reader.ReadLine()

        End While
        reader.Close()

        ' An empty file gives Count 0, so this declares strings(-1), a zero-length array.
        Dim strings(list.Count - 1) As String

        Dim i As Integer

        For i = 0 To list.Count - 1
            strings(i) = list(i)
        Next
        Return strings
    End Function

    Public Shared Function SentFileToRecycleBin(ByVal path As String)

        '先尝试发送到回收站，若有许可权限，则删除

        Dim recycledDir As String = "c:\\Recycled\"
        Try

            ' File.Copy does not overwrite, so a same-named file already in the folder throws;
            ' Delete is then skipped and the original stays, because the Catch swallows every
            ' exception.
            File.Copy(path, recycledDir & System.IO.Path.GetFileName(path))
            File.Delete(path)
        Catch ex As Exception

        End Try

    End Function
    Public Shared Function ReadTxtFileToArray(ByVal path As String) As String()


        Dim sr As StreamReader


        Try
            sr = New StreamReader(path, System.Text.Encoding.GetEncoding("gb2312"))
            ' Splits the whole content at each backslash, not at line breaks: "a\b" gives {"a",
            ' "b"}.
            Return sr.ReadToEnd.Split("\")
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Read File Error!")
            Return Nothing
        Finally
            ' sr is still Nothing if the StreamReader constructor threw.
            If Not sr Is Nothing Then sr.Close()
        End Try


    End Function

    Public Shared Function ReadTxtFileTo2DArray(ByVal path As String) As ArrayList


        Dim sr As StreamReader

        Dim tempLine As String = ""
        Dim pair As String()
        Dim result As New ArrayList
        Try
            sr = New StreamReader(path, System.Text.Encoding.GetEncoding("gb2312"))

            ' tempLine starts as "" only so the loop runs once; the loop ends after ReadLine
            ' returns Nothing at end of file.
            While Not tempLine Is Nothing
                tempLine = sr.ReadLine()
                ' VB compares Nothing as equal to "", so at end of file the non-short-circuit And
                ' gives False without throwing.
                If Not (tempLine Is Nothing) And (tempLine <> "") Then
                    If Not tempLine.Trim.StartsWith("#") Then
                        ' Splits on every "=": "a=b=c" gives three parts and all are kept. A line
                        ' without "=" gives one part and is dropped.
                        pair = tempLine.Split("=")
                        If pair.Length >= 2 Then

                            result.Add(pair)
                        End If

                    End If

                End If
            End While
            Return result
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Read File Error!")
            Return Nothing
        Finally
            If Not sr Is Nothing Then sr.Close()
        End Try


    End Function

    Public Shared Function Write2DArrayToTxtFile(ByVal list As ArrayList, ByVal path As String) As Boolean

        Dim sw As StreamWriter

        Dim tempLine As String = ""
        Dim pair As String()

        Try
            ' False for append means an existing file is overwritten.
            sw = New StreamWriter(path, False, System.Text.Encoding.GetEncoding("gb2312"))
            ' Each element must be a String(); any other type throws InvalidCastException, which
            ' is caught and gives False.
            For Each pair In list


                If pair.Length >= 2 Then

                    ' Only the first two parts are written, so "a=b=c" read earlier is saved as
                    ' "a=b".
                    tempLine = pair(0) + "=" + pair(1)
                    sw.WriteLine(tempLine)
                End If

            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Write File Error!")

            Return False

        Finally
            If Not sw Is Nothing Then sw.Close()
        End Try
        ' Reached only when nothing threw; the Return False in Catch runs after Finally has closed
        ' the writer.
        Return True

    End Function


    Public Shared Function ReadTxtFileToHashTable(ByVal path As String, ByVal textEncoding As String) As Hashtable


        Dim sr As StreamReader
        Dim resultTable As New Hashtable
        Dim tempLine As String = ""
        Dim pair As String()
        Try
            ' textEncoding is an encoding name for GetEncoding; an unknown name throws and ends in
            ' the message box.
            sr = New StreamReader(path, System.Text.Encoding.GetEncoding(textEncoding))

            While Not tempLine Is Nothing
                tempLine = sr.ReadLine()
                If Not (tempLine Is Nothing) And (tempLine <> "") Then
                    If Not tempLine.Trim.StartsWith("#") Then
                        pair = tempLine.Split("=")
                        If pair.Length >= 2 Then

                            ' Keys and values are trimmed and any parts after the second are
                            ' dropped. Hashtable.Add throws on a duplicate key, so "k = 1"
                            ' followed by "k=2" makes the whole read return Nothing.
                            resultTable.Add(pair(0).Trim, pair(1).Trim)
                        End If

                    End If
                End If
            End While
            Return resultTable
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Read File Error!")
            Return Nothing
        Finally
            If Not sr Is Nothing Then sr.Close()
        End Try


    End Function

    Public Shared Function GetDirectory(ByVal path As String) As String

        If path Is Nothing Or path = "" Then
            Return Nothing
        End If
        Dim lastIndexOf As Integer = path.LastIndexOf("\")
        ' "C:\a\b.txt" gives "C:\a"; no backslash (-1) or a leading one (0) both give Nothing.
        If lastIndexOf <= 0 Then
            Return Nothing
        Else
            Return path.Substring(0, lastIndexOf)
        End If

    End Function

    Public Shared Function GetFileName(ByVal path As String, ByVal nameType As String) As String
        Dim arr As String() = path.Split("\")

        If nameType = FILE_NAME_TYPE_FULL Then
            Return arr(arr.Length - 1)
        ElseIf nameType = FILE_NAME_TYPE_WITHOUT_EXTENSION Then

            ' Keeps text before the first dot: "a.tar.gz" gives "a". Any other nameType falls
            ' through and returns Nothing.
            Return arr(arr.Length - 1).Split(".")(0)
        End If

    End Function

    Public Shared Function DeleteFileIn(ByVal dir As String, ByVal extension As String) As Boolean
        Dim fileCol As String()
        Dim fileName As String

        Try
            ' extension is used as a search pattern such as "*.tmp". Deletion stops at the first
            ' failure, and files already deleted stay deleted.
            fileCol = System.IO.Directory.GetFiles(dir, extension)
            For Each fileName In fileCol
                System.IO.File.Delete(fileName)
            Next

        Catch ex As Exception

            Return False
        End Try

        Return True
    End Function

    Public Shared Function MoveFileToRecycled(ByVal path As String) As Boolean
        Try
            ' Move throws if the target name already exists there or the folder is missing.
            System.IO.File.Move(path, "C:\Recycled\" & System.IO.Path.GetFileName(path))
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            Return False
        End Try
        Return True
    End Function


    Public Shared Function CheckFolder(ByVal path As String) As Boolean
        Try
            ' Tests path itself but creates its parent: for "C:\data\logs" it creates "C:\data".
            ' If GetDirectory gives Nothing, CreateDirectory throws and the result is False.
            If (Not System.IO.Directory.Exists(path)) Then
                System.IO.Directory.CreateDirectory(GetDirectory(path))
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function MakeExtensionList(ByVal str As String)
        Dim list As New ArrayList
        Dim extension As String
        ' "*.txt; *.log" gives {"*.txt", "*.log"}; empty entries are kept as "".
        For Each extension In str.Split(";")
            list.Add(extension.Trim)
        Next
        Return list
    End Function
End Class
