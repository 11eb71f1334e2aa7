Imports System.Drawing
Imports System.Text.RegularExpressions

Module Comm
    ''' <summary>
    ''' Counts bytes in the system default ANSI encoding rather than characters, so on a double-byte
    ''' code page a CJK character counts as 2.
    ''' </summary>
    Public Function vbstrlen(ByVal s As String) As Long
        vbstrlen = System.Text.Encoding.Default.GetByteCount(s)
    End Function
    Public Sub PR(ByVal dbgOutput As String)
        On Error Resume Next
        OutputDebugString(dbgOutput)
    End Sub
    Public Function SplitFilePath(ByVal fullp As String, ByRef path As String, ByRef name As String) As Boolean
        Dim k As Integer

        If IsDBNull(fullp) Then Return False
        ' Splits at the last backslash, and the path part keeps the trailing separator, e.g.
        ' "C:\a\b.txt" gives path "C:\a\" and name "b.txt". With no backslash, the ByRef arguments
        ' are left unchanged and False is returned.
        k = InStrRev(fullp, "\")
        If k = 0 Then Return False
        path = Left$(fullp, k)
        name = Right$(fullp, Len(fullp) - k)
        Return True
    End Function

    '检查控制键是否按下
    Public Function IsCtrlON() As Boolean
        On Error Resume Next
        Dim toSee As Long = GetAsyncKeyState(Keys.ControlKey)
        PR("IsCtrlON 是否按下了Strl键: " & toSee)
        ' Only bit &H8000, meaning Ctrl is down right now, is tested; the low bit of the result is
        ' ignored.
        If toSee And &H8000 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function CopyFolder(ByVal sPath As String, ByVal dPath As String) As Boolean
        Dim kTag As Boolean = False
        Try
            If Not System.IO.Directory.Exists(dPath) Then
                System.IO.Directory.CreateDirectory(dPath) '目标目录不存在则创建
            End If
            Dim objFolder As New System.IO.DirectoryInfo(sPath)
            Dim arrFiles() As System.IO.FileInfo
            arrFiles = objFolder.GetFiles '获取目录下全部文件
            '迭代源文件夹
            For Each objFile As System.IO.FileInfo In arrFiles
                ' Files that already exist in the target folder are overwritten.
                objFile.CopyTo(dPath & "\" & objFile.Name, True) '拷贝到目的文件夹
            Next
            '迭代源文件夹下的所有文件夹
            Dim arrFolders() As System.IO.DirectoryInfo
            arrFolders = objFolder.GetDirectories '获取所有子文件夹
            For Each objfolder2 As System.IO.DirectoryInfo In arrFolders
                ' Recurses once per subfolder. A failing subfolder stops the whole copy at once,
                ' and anything already copied stays in place.
                If Not CopyFolder(objfolder2.FullName, dPath & "\" & objfolder2.Name) Then Return False
            Next
            kTag = True
        Catch ex As Exception
            kTag = False
        End Try
        Return kTag
    End Function

    Public Function Color2Long(ByVal c As Color) As Long
        On Error Resume Next
        Color2Long = 0
        ' Packs the colour as blue, green, red from high byte to low, the layout Win32 colour
        ' values such as CreateSolidBrush expect; R=1, G=2, B=3 gives 197121.
        Color2Long = (c.B * 256 * 256) Or (c.G * 256) Or c.R
    End Function

    Public Function Long2Color(ByVal lc As Long) As Color
        On Error Resume Next
        Long2Color = Color.White
        Dim r, g, b As Long
        ' Reverses Color2Long: 197121 gives r = 1, g = 513 \ 256 = 2 and b = 3. If FromArgb
        ' rejects a component above 255, the White set above is returned.
        r = lc Mod 256
        g = (lc Mod (256 * 256)) \ 256
        b = lc \ (256 * 256)
        Long2Color = Color.FromArgb(r, g, b)
    End Function

    ''' <summary>
    ''' 右上角宽字符窗口调示
    ''' </summary>
    ''' <param name="prompt">调示内容</param>
    ''' <param name="buttons">按扭</param>
    ''' <param name="title">窗口标题</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MSGTT(ByVal prompt As String, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "<Default>") As Object
        ' The "<Default>" sentinel lets callers omit the title and get the fixed application title
        ' instead.
        If title = "<Default>" Then title = "同一:数据统计计算"
        MSGTT = MsgBox(prompt, buttons, title)
    End Function

    '' <summary>
    '' 将一个要用来作为RibbonVisio的Tab的字符串转换为合法的内容。
    '' </summary>
    '' <param name="v">原始字符串</param>
    '' <returns>处理完的字符串</returns>
    '' <remarks></remarks>
    Public Function TransferToVaildRibbonString(ByVal v As String) As String
        Dim rs As String = ""
        ' Each of / \ * ? [ ] : | < > becomes an underscore, so "a/b:c" turns into "a_b_c".
        Dim reg As New Regex("[/\\\*\?\[\]:\|<>]")
        rs = reg.Replace(v, "_")
        reg = Nothing
        Return rs
    End Function

End Module
