''' <summary>
''' Drives Form1's send button in its two modes, typed rows and a CSV file, and reads back the order
''' files written to SfCs/Ctrl/SendMis. Each valid row or record gives one order with its own Fax
''' and File lines. Any faulty row or record shows exactly one message and writes no order at all. A
''' text document is printed to a TIFF, the order names that TIFF, and the registry and win.ini must
''' afterwards equal their seeds.
''' </summary>
Public Class SendTests

    ''' <summary>
    ''' The send-order files that the program wrote, in the order it wrote them.
    ''' </summary>
    Private Shared Function Orders() As String()()
        ' Sorting by name gives write order, because MakeSendMission names each file by a
        ' timestamp to the second followed by a three-digit counter.
        Return Directory.GetFiles("SfCs/Ctrl/SendMis").OrderBy(Function(f) f).Select(Function(f) File.ReadAllLines(f)).ToArray()
    End Function

    ''' <summary>
    ''' Opens the form, fills it, presses ＦＡＸ送信 and checks that strMessage alone is shown and
    ''' no order is written.
    ''' </summary>
    Private Shared Sub AssertRefused(ByVal fill As Action(Of Form1), ByVal strMessage As String)
        Using form As Form1 = OpenForm()
            fill(form)
            ' Answering returns every message box text, so comparing with a one-element array also
            ' fails when a second box was shown.
            Assert.Equal({strMessage}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        Assert.Empty(Orders())
    End Sub

    <Fact>
    Public Sub TypedRowsOfFaxImagesGiveAnOrderEach()
        Dim strFolder As String = NewWorkFolder()
        File.WriteAllText("a.tif", "A")
        File.WriteAllText("b.JPG", "B")
        Using form As Form1 = OpenForm()
            form.TextFAX1.Text = "03-1234-5678"
            form.TextDOC1.Text = Path.Combine(strFolder, "a.tif")
            ' A row with a document but no FAX number is skipped rather than refused, so only rows
            ' 1 and 3 give orders.
            form.TextDOC2.Text = "a document without a number is left out"
            ' Parentheses, commas and # pass as FAX number characters, while spaces are refused in
            ' the theory below.
            form.TextFAX3.Text = "(045)222,3333#"
            form.TextDOC3.Text = Path.Combine(strFolder, "b.JPG")
            Assert.Equal({" 2 件の送信命令ファイルを作成しました。"}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        Dim strOrders()() As String = Orders()
        Assert.Equal(2, strOrders.Length)
        Assert.Contains("Fax=03-1234-5678", strOrders(0))
        Assert.Contains("File=" & Path.Combine(strFolder, "a.tif"), strOrders(0))
        Assert.Contains("DocParam=0", strOrders(0))
        Assert.Contains("Fax=(045)222,3333#", strOrders(1))
        Assert.Contains("File=" & Path.Combine(strFolder, "b.JPG"), strOrders(1))
    End Sub

    ''' <summary>
    ''' Row 1 is valid in every case and row 2 is faulty, so the message names the second row and
    ''' even row 1 gives no order.
    ''' </summary>
    <Theory>
    <InlineData("0312345678", "", " 2番目の送信データが指定されていません。")>
    <InlineData("03 1234 5678", "a.tif", " 2番目のFAX番号に不正な文字が含まれています。")>
    <InlineData("0312345678", "missing.tif", " 2番目の送信データが存在しません。")>
    Public Sub FaultyTypedRowIsReportedAndNothingIsSent(ByVal strFax As String, ByVal strDoc As String, ByVal strMessage As String)
        NewWorkFolder()
        File.WriteAllText("a.tif", "A")
        AssertRefused(Sub(form)
                          form.TextFAX1.Text = "0311112222"
                          form.TextDOC1.Text = "a.tif"
                          form.TextFAX2.Text = strFax
                          form.TextDOC2.Text = strDoc
                      End Sub, strMessage)
    End Sub

    <Fact>
    Public Sub CsvRecordsGiveAnOrderEach()
        NewWorkFolder()
        File.WriteAllText("a.tif", "A")
        File.WriteAllText("b.fax", "B")
        ' Each CSV line is a FAX number and a document, and the document is written to the order's
        ' File line just as it appears in the CSV.
        File.WriteAllText("orders.csv", "0311112222,a.tif" & vbCrLf & "0453334444,b.fax" & vbCrLf)
        Using form As Form1 = OpenForm()
            form.OptionCSV.Checked = True
            form.TextCSV.Text = "orders.csv"
            Assert.Equal({" 2 件の送信命令ファイルを作成しました。"}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        Dim strOrders()() As String = Orders()
        Assert.Equal(2, strOrders.Length)
        Assert.Contains("Fax=0311112222", strOrders(0))
        Assert.Contains("File=a.tif", strOrders(0))
        Assert.Contains("Fax=0453334444", strOrders(1))
        Assert.Contains("File=b.fax", strOrders(1))
    End Sub

    ''' <summary>
    ''' When strContent is Nothing no CSV is written, so the second case finds no file. An empty
    ''' file gives the no-valid-record message instead. Record numbers in the messages count from 1.
    ''' </summary>
    <Theory>
    <InlineData("", Nothing, "CSVファイルを指定してください。")>
    <InlineData("orders.csv", Nothing, "CSVファイルが存在しません。")>
    <InlineData("orders.csv", "0311112222,a.tif" & vbCrLf & ",a.tif", "CSVファイルの 2番目のレコードでエラー: FAX番号が指定されていません。")>
    <InlineData("orders.csv", "0311112222,a.tif" & vbCrLf & "0453334444", "CSVファイルの 2番目のレコードでエラー: 送信データが指定されていません。")>
    <InlineData("orders.csv", "0311112222,missing.tif", "CSVファイルの 1番目のレコードでエラー: 送信データが存在しません。")>
    <InlineData("orders.csv", "", "CSVファイルに有効なレコードが存在しません。")>
    Public Sub FaultyCsvIsReportedAndNothingIsSent(ByVal strCsv As String, ByVal strContent As String, ByVal strMessage As String)
        NewWorkFolder()
        File.WriteAllText("a.tif", "A")
        If strContent IsNot Nothing Then File.WriteAllText(strCsv, strContent)
        AssertRefused(Sub(form)
                          form.OptionCSV.Checked = True
                          form.TextCSV.Text = strCsv
                      End Sub, strMessage)
    End Sub

    <Fact>
    Public Sub OtherDocumentIsPrintedToTiffAndTheSettingsAreRestored()
        Dim strFolder As String = NewWorkFolder()
        File.WriteAllText("letter.txt", "Dear customer")
        Using form As Form1 = OpenForm()
            form.TextFAX1.Text = "0311112222"
            form.TextDOC1.Text = Path.Combine(strFolder, "letter.txt")
            Assert.Equal({" 1 件の送信命令ファイルを作成しました。"}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        Dim strOrder() As String = Orders().Single()
        Assert.Contains("DocParam=1", strOrder)
        ' Substring(5) strips the File= prefix and leaves the printed TIFF's path.
        Dim strTiff As String = strOrder.Single(Function(l) l.StartsWith("File=")).Substring(5)
        Assert.Equal("C:\IXRALINDat", Path.GetDirectoryName(strTiff))
        Assert.EndsWith(".tif", strTiff)
        Assert.Equal("Dear customer", File.ReadAllText(strTiff))
        Dim strSeed As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed")
        ' Printing needs changed settings, and comparing both files with their seeds catches any
        ' change that was not put back.
        Assert.Equal(File.ReadAllText(Path.Combine(strSeed, "registry.txt")), File.ReadAllText("registry.txt"))
        Assert.Equal(File.ReadAllText(Path.Combine(strSeed, "win.ini")), File.ReadAllText("win.ini"))
    End Sub

    <Fact>
    Public Sub OtherDocumentIsPrintedWhenNoPrinterIsTheDefault()
        NewWorkFolder()
        ' An empty [windows] section leaves no default printer to switch back to.
        File.WriteAllText("win.ini", "[windows]" & vbLf)
        File.WriteAllText("letter.txt", "Dear customer")
        Using form As Form1 = OpenForm()
            form.TextFAX1.Text = "0311112222"
            form.TextDOC1.Text = "letter.txt"
            Assert.Equal({" 1 件の送信命令ファイルを作成しました。"}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        ' SetupPrinter refuses unless ExecFlag is 0, so this checks that the flag ends at 1 again
        ' even without a default printer.
        Assert.Contains("ExecFlag=dword:1", File.ReadAllLines("registry.txt"))
    End Sub

    <Fact>
    Public Sub PrintedTiffIsDeletedWhenSendingFails()
        NewWorkFolder()
        File.WriteAllText("letter.txt", "Dear customer")
        Using form As Form1 = OpenForm()
            ' Deleting the folder after the form has opened gets past the start checks, so the
            ' failure comes after the TIFF is printed.
            Directory.Delete("SfCs/Ctrl/SendMis")
            form.TextFAX1.Text = "0311112222"
            form.TextDOC1.Text = "letter.txt"
            Assert.Equal({"送信命令フォルダが存在しません"}, Answering(AddressOf form.CommandOK.PerformClick))
        End Using
        ' The TIFF printed for the failed send must be removed, not left in the print folder.
        Assert.Empty(Directory.GetFiles("C:\IXRALINDat"))
    End Sub

End Class
