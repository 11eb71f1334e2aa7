' Helpers for Excel consolidation work: picking a target Range on a worksheet from a set of mode
' flags, building INDIRECT and HYPERLINK formula text that points at a sheet in an external
' workbook file, and choosing a file name not yet present in a folder. The functions share no
' state, but the link builders and the name generator all take their separator and escape strings
' from strAppSpcCharPicker. Each function runs under On Error Resume Next, so an Excel or IO
' failure skips the failing statement instead of raising.
Imports Excel = Microsoft.Office.Interop.Excel

Module HuiZong_Ulity
    'GetLocationRangeInWs=>获得指定的区域对象
    'isAreaAll  表示整个工作表的区域
    'isAreaCells表示通过单元格地址选择区域如A1:F200,通过传入偏移量获得 （提供给公司员工作
    '业记录表使用，此表定位区域是固定的A1:AD200）
    'isAreaRows表示选择行区域如3:200
    Public Function GetLocationRangeInWs(ByVal ws As Excel.Worksheet, ByVal isAreaAll As Boolean, ByVal isAreaCells As Boolean, ByVal sAddr As String, ByVal eAddr As String, ByVal isAreaRows As Boolean, ByVal sRow As String, ByVal eRow As String, ByVal dirAsc As Boolean, Optional ByVal isOnlyUsedRange As Boolean = False)

        ' Under Resume Next, a failing call leaves rngTemp as Nothing or as its last assigned
        ' value. The flags are checked in order, so isAreaAll wins over isAreaCells, which wins
        ' over isAreaRows. If no flag is set, the result is Nothing.
        On Error Resume Next

        Dim rngTemp As Excel.Range = Nothing
        If isAreaAll = True Then
            rngTemp = ws.UsedRange
        ElseIf isAreaCells = True Then
            rngTemp = ws.Range(ws.Range(sAddr), ws.Range(eAddr))
            If (isOnlyUsedRange = True) Then
                ' Intersect returns Nothing when the chosen cells lie wholly outside the used
                ' range.
                rngTemp = ws.Application.Intersect(rngTemp, ws.UsedRange)

            End If
        ElseIf isAreaRows = True Then

            ' sRow and eRow are row numbers inside UsedRange, not sheet rows. If either one is
            ' beyond the used row count, the whole UsedRange is returned instead.
            If Convert.ToInt32(sRow) <= ws.UsedRange.Rows.Count And Convert.ToInt32(eRow) <= ws.UsedRange.Rows.Count Then
                Dim rngS As Excel.Range
                Dim rngE As Excel.Range
                ' When dirAsc is False, eRow counts up from the bottom. For example, with 200 used
                ' rows and eRow "1", this picks used row 200, so sRow "3" gives used rows 3 to
                ' 200.
                If dirAsc = False Then
                    rngE = ws.UsedRange.Rows(ws.UsedRange.Rows.Count - eRow + 1)
                Else
                    rngE = ws.UsedRange.Rows(eRow)
                End If

                ' Rows(n) on UsedRange is relative to its first row. If the used range starts at
                ' sheet row 2, sRow 3 means sheet row 4.
                rngS = ws.UsedRange.Rows(sRow)
                rngTemp = ws.Range(rngS, rngE)
                If (isOnlyUsedRange = True) Then
                    rngTemp = ws.Application.Intersect(rngTemp, ws.UsedRange)
                End If
            Else
                rngTemp = ws.UsedRange
            End If

        End If
        Return rngTemp

    End Function
 

    '为合并统计生成外部连接
    'wbPath 外部源文件路径
    'ws当前工作薄
    Public Function GetWbWsLink_bak(ByVal fp As String, ByVal ws As Excel.Worksheet)
        On Error Resume Next
        Dim localDir As String
        Dim locaFwn As String '本地文件名字
        Dim locaSht As String '本地表名字
        Dim extFwn As String '外部文件名字
        Dim extSht As String '外部文件表名字

        Dim linkText As String
        Dim linkFormular As String
        Dim linkWsName As String
        Dim linkFileName As String

        locaFwn = System.IO.Path.GetFileName(fp)
        locaSht = ws.Name

        extFwn = System.IO.Path.GetFileName(fp).Replace(strAppSpcCharPicker.strAPPQuoteChar,
                                                                  strAppSpcCharPicker.strAPPEscapedQuote)

        localDir = System.IO.Path.GetDirectoryName(fp).Replace(strAppSpcCharPicker.strAPPQuoteChar,
                                                             strAppSpcCharPicker.strAPPEscapedQuote)
        ' The directory, file name and sheet name are escaped, but locaFwn and locaSht keep their
        ' raw text for the display label.
        extSht = ws.Name.Replace(strAppSpcCharPicker.strAPPQuoteChar, strAppSpcCharPicker.strAPPEscapedQuote)


        linkText = "=INDIRECT(""'" & localDir & "\[" & extFwn & "]" & extSht & strAppSpcCharPicker.strAPPQuoteChar
        linkFileName = fp & strAppSpcCharPicker.strAPPLinkSheetStart & extSht & strAppSpcCharPicker.strAPPQuoteChar
        linkWsName = "" & locaFwn & "!" & locaSht & ""
        linkFormular = "=HYPERLINK(""" & linkFileName & """," & """" & linkWsName & """" & ")"

    End Function

    '能用的
    '获得工作表全名
    Public Function GetWsLink(ByVal fp As String, ByVal ws As Excel.Worksheet) As String
        On Error Resume Next

        Dim localDir As String
        Dim extFwn As String '外部文件名字
        Dim extSht As String '外部文件表名字
 
        ' The directory and file name come from fp, while the sheet name comes from ws. The caller
        ' must therefore pass a worksheet whose name matches the target sheet inside fp.
        extFwn = System.IO.Path.GetFileName(fp).Replace(strAppSpcCharPicker.strAPPQuoteChar,
                                                               strAppSpcCharPicker.strAPPEscapedQuote)
        extSht = ws.Name.Replace(strAppSpcCharPicker.strAPPQuoteChar, strAppSpcCharPicker.strAPPEscapedQuote)

        localDir = System.IO.Path.GetDirectoryName(fp).Replace(strAppSpcCharPicker.strAPPQuoteChar,
                                                         strAppSpcCharPicker.strAPPEscapedQuote)

        Dim wsLink As String

        wsLink = "=" & "INDIRECT(" & "'" & localDir & "\" & extFwn & strAppSpcCharPicker.strAPPLinkSheetStart & extSht & strAppSpcCharPicker.strAPPQuoteChar

        Return wsLink

    End Function

    '为合并统计生成外部连接
    'wbPath 外部源文件路径
    'ws当前工作薄
    Public Function GetWsHyperLink(ByVal fp As String, ByVal ws As Excel.Worksheet) As String
        On Error Resume Next
        Dim locaFwn As String '本地文件名字
        Dim locaSht As String '本地表名字
        Dim extSht As String '外部文件表名字

        Dim linkText As String
        Dim linkFormular As String
        Dim linkFileName As String

        locaFwn = System.IO.Path.GetFileName(fp)
        locaSht = ws.Name

        extSht = ws.Name.Replace(strAppSpcCharPicker.strAPPQuoteChar, strAppSpcCharPicker.strAPPEscapedQuote)


        ' The link target uses the full unescaped path fp, and only the sheet name is escaped. The
        ' label is the file name and sheet name joined by "!", so fp "C:\d\a.xlsx" with sheet "S1"
        ' shows "a.xlsx!S1".
        linkText = "" & fp & strAppSpcCharPicker.strAPPLinkSheetStart & extSht & strAppSpcCharPicker.strAPPQuoteChar & ""
        linkFileName = "" & locaFwn & "!" & locaSht & ""
        ' Doubled quotes in VB give one double quote inside the formula, around both HYPERLINK
        ' arguments.
        linkFormular = "=HYPERLINK(""" & linkText & """," & """" & linkFileName & """" & ")"


        Return linkFormular

    End Function

    '生成不重复的文件名
    'dir指定目录
    'fn指定文件名，
    Public Function GenNearlyFileName(ByVal dir As String, ByVal fn As String) As String

        On Error Resume Next

        ' Only the bare name is returned, never the combined path, so the caller must join it to
        ' dir.
        If (System.IO.File.Exists(System.IO.Path.Combine(dir, fn)) = False) Then
            Return fn
        End If

        Dim genfn As String
        Dim fileName As String

        Dim fileExt As String

        Dim i As Integer
        Dim bIsFined As Boolean

        Dim loc As Integer
        genfn = fn
        fileName = fn
        fileExt = ""

        ' The split is at the last separator, so "a.b.xlsx" keeps "a.b" as the name. When the
        ' separator is the first character, the name part becomes empty.
        loc = fn.LastIndexOf(strAppSpcCharPicker.strAPPExtSeparator)
        If loc >= 0 Then
            fileName = fn.Substring(0, loc)
            fileExt = fn.Substring(loc)
        Else
            fileName = fn
            fileExt = ""
        End If


        bIsFined = False
        ' This tries counters 1 to 100 in turn. If "r.xlsx" and the counter-1 name both exist, the
        ' result is "r" & strAPPQuoteChar & "2" & ".xlsx".
        For i = 1 To 100
            If (System.IO.File.Exists(System.IO.Path.Combine(dir, fileName & strAppSpcCharPicker.strAPPQuoteChar & i.ToString() & fileExt)) = False) Then
                genfn = fileName & strAppSpcCharPicker.strAPPQuoteChar & i.ToString() & fileExt
                bIsFined = True
                Exit For
            End If
        Next i

        If (bIsFined = False) Then
            ' When all 100 counters are taken, a timestamp in strAPPTimeStampFormat is added
            ' directly to the name, with no separator, and is returned without another existence
            ' check.
            genfn = fileName & System.DateTime.Now.ToString(strAppSpcCharPicker.strAPPTimeStampFormat) & fileExt

        End If

        Return genfn

    End Function

End Module
