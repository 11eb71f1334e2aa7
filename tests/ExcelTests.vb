Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Public Class ExcelTests
    <Fact>
    Public Sub CreateNewExcelAppIsHidden()
        ' The new Excel application comes back hidden.
        Dim app = CreateNewExcelAPP()
        Assert.NotNull(app)
        Assert.False(app.Visible)
    End Sub

    <Fact>
    Public Sub GetLocationRangeInWsFollowsItsFlags()
        Dim ws = New Excel.ApplicationClass().NewSheet("s")
        ' Fills B3:D202, so row n of the used range is sheet row n+2.
        ws.Range("B3:D202").Value = 1 '200 used rows from sheet row 3
        ' Calls with fixed corners A1 and C4 and gives the address, or Nothing when no range comes
        ' back.
        Dim addr = Function(all As Boolean, cells As Boolean, rows As Boolean, sRow As String, eRow As String, asc As Boolean, only As Boolean)
                       Dim r As Excel.Range = GetLocationRangeInWs(ws, all, cells, "A1", "C4", rows, sRow, eRow, asc, only)
                       Return If(r Is Nothing, Nothing, r.Address)
                   End Function
        ' With the first flag set, the whole used range comes back.
        Assert.Equal("$B$3:$D$202", addr(True, True, True, "1", "2", True, False))
        ' With the cell flag set, the box A1:C4 comes back as given.
        Assert.Equal("$A$1:$C$4", addr(False, True, True, "1", "2", True, False))
        ' With the last flag set, the box is cut to the used range: A1:C4 meets B3:D202 in B3:C4.
        Assert.Equal("$B$3:$C$4", addr(False, True, False, "1", "2", True, True))
        ' Used rows 2 to 5 are sheet rows 4 to 7.
        Assert.Equal("$B$4:$D$7", addr(False, False, True, "2", "5", True, False))
        ' Descending counts the end row from the bottom: the 3rd of 200 from the end is used row
        ' 198, sheet row 200.
        Assert.Equal("$B$4:$D$200", addr(False, False, True, "2", "3", False, False))
        ' An end row past the 200 used rows stops at the last one.
        Assert.Equal("$B$3:$D$202", addr(False, False, True, "1", "201", True, False))
        Assert.Null(addr(False, False, False, "1", "2", True, False))
    End Sub

    <Fact>
    Public Sub LinksQuoteTheSheetName()
        Dim ws = New Excel.ApplicationClass().NewSheet("Tom's 1")
        Assert.Equal("=INDIRECT('/d/Tom''s\book.xlsx#'Tom''s 1'", GetWsLink("/d/Tom's/book.xlsx", ws))
        ' HYPERLINK keeps the path as given, doubles the quote only inside the quoted sheet name,
        ' and shows file!sheet as its text.
        Assert.Equal("=HYPERLINK(""/d/Tom's/book.xlsx#'Tom''s 1'"",""book.xlsx!Tom's 1"")", GetWsHyperLink("/d/Tom's/book.xlsx", ws))
    End Sub

    <Fact>
    Public Sub GenNearlyFileNameFindsAFreeName()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Assert.Equal("book.xlsx", GenNearlyFileName(dir, "book.xlsx"))
        File.WriteAllText(Path.Combine(dir, "book.xlsx"), "")
        ' A taken name gets a quote and the first free number before the extension, and a name
        ' without an extension gets them at its end.
        Assert.Equal("book'1.xlsx", GenNearlyFileName(dir, "book.xlsx"))
        File.WriteAllText(Path.Combine(dir, "book'1.xlsx"), "")
        Assert.Equal("book'2.xlsx", GenNearlyFileName(dir, "book.xlsx"))
        File.WriteAllText(Path.Combine(dir, "book"), "")
        Assert.Equal("book'1", GenNearlyFileName(dir, "book"))
    End Sub
End Class
