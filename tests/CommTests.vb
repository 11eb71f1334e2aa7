Imports System.IO

Public Class CommTests
    <Fact>
    Public Sub SplitFilePathSplitsAtLastBackslash()
        Dim path As String = "", name As String = ""
        ' The folder part keeps its trailing backslash, and a path with no backslash at all gives
        ' False.
        Assert.True(SplitFilePath("C:\d\book.xlsx", path, name))
        Assert.Equal("C:\d\", path)
        Assert.Equal("book.xlsx", name)
        Assert.False(SplitFilePath("book.xlsx", path, name))
    End Sub

    <Fact>
    Public Sub CopyFolderCopiesFilesAndSubfolders()
        Dim src = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Directory.CreateDirectory(Path.Combine(src, "sub"))
        File.WriteAllText(Path.Combine(src, "a.txt"), "a")
        File.WriteAllText(Path.Combine(src, "sub", "b.txt"), "b")
        Dim dst = src & "_copy"
        Assert.True(CopyFolder(src, dst))
        Assert.Equal("a", File.ReadAllText(Path.Combine(dst, "a.txt")))
        Assert.Equal("b", File.ReadAllText(Path.Combine(dst, "sub", "b.txt")))
        ' FileShare.None keeps b.txt from being read, so the second copy must fail and CopyFolder
        ' must report False rather than throw.
        Using locked As New FileStream(Path.Combine(src, "sub", "b.txt"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(CopyFolder(src, dst))
        End Using
    End Sub

    <Fact>
    Public Sub ColorGoesToNumberAndBack()
        Dim c = Drawing.Color.FromArgb(1, 2, 3)
        ' Red sits in the low byte and blue in the high one: for (1,2,3) the number is 3*65536 +
        ' 2*256 + 1 = 197121.
        Assert.Equal(3L * 65536 + 2 * 256 + 1, Color2Long(c))
        Assert.Equal(c, Long2Color(Color2Long(c)))
    End Sub

    <Fact>
    Public Sub RibbonStringReplacesForbiddenCharacters()
        Assert.Equal("a_b_c_d_e_f_g_h_i_j_k", TransferToVaildRibbonString("a/b\c*d?e[f]g:h|i<j>k"))
    End Sub

    <Fact>
    Public Sub VbStrLenCountsBytes()
        ' The Chinese character counts as more than one byte, so the two-character string is
        ' longer than 2.
        Assert.True(vbstrlen("中a") > 2)
    End Sub
End Class
