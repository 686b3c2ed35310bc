''' <summary>
''' Jobs 7 to 10: FrmDetail, opened as the program opens it, by a double-click on a thumbnail of
''' FrmMain after a search, on the stick of AddDay.
''' </summary>
Public Class DetailTests
    Inherits FormTest

    Private ReadOnly mlstPages As New List(Of String())
    Private mstrDate As String

    Public Sub New()
        AddDay()
    End Sub

    ''' <summary>The captions HH:mm:ss of the day's images from the iFirst-th on.</summary>
    Private Shared Function Rows(iFirst As Integer, iCount As Integer) As String()
        Return Enumerable.Range(0, 45).SelectMany(Function(iMinute) If(iMinute Mod 10 = 0, {0, 30}, {0}).Select(Function(iSecond) $"09:{iMinute:00}:{iSecond:00}")).
            Skip(iFirst).Take(iCount).ToArray()
    End Function

    ''' <summary>
    ''' Searches from 09:00, then opens the detail window of FrmMain's thumbnail iItem (the minute
    ''' 09:iItem) as ReopenDetail does.
    ''' </summary>
    Private Sub OpenDetail(iItem As Integer, ParamArray buttons() As String)
        Search(0)
        ReopenDetail(iItem, buttons)
    End Sub

    ''' <summary>
    ''' Double-clicks FrmMain's shown thumbnail iItem, then in the detail window clicks each named
    ''' button in turn, keeping the date label and the captions shown at the start and after each
    ''' click in mlstPages, and returns with 戻る.
    ''' </summary>
    Private Sub ReopenDetail(iItem As Integer, ParamArray buttons() As String)
        OnDetail = Sub(frmDetail)
                       mstrDate = Find(Of Label)(frmDetail, "lblRecDateTime").Text
                       mlstPages.Add(Captions(frmDetail))
                       For Each strButton As String In buttons
                           Click(frmDetail, strButton)
                           mlstPages.Add(Captions(frmDetail))
                       Next
                       Click(frmDetail, "btnReturn")
                   End Sub
        DoubleClick(Main, iItem)
    End Sub

    <Fact>
    Public Sub Load_ShowsPassedImages_AndClearsPassedList()
        OpenDetail(10)

        Assert.Empty(Messages)
        Assert.Equal(Rows(11, 30), mlstPages.Single())
        Assert.Equal("2021/11/24", mstrDate)
        Assert.Empty(Main.PassFilesPath)
    End Sub

    <Fact>
    Public Sub Load_AfterFailedLoad_ShowsOnlyTheNextMinuteOpened()
        File.WriteAllText(Path.Combine(Stick, NEW_LAYOUT & "2021112409", "2021112409052000.jpeg"), "no image")
        OpenDetail(5)

        Assert.Contains("記録画像の取得に失敗しました", Assert.Single(Messages))
        mlstPages.Clear()
        ReopenDetail(20)
        Assert.Single(Messages)
        Assert.Equal(Rows(22, 28), mlstPages.Single())
    End Sub

    <Fact>
    Public Sub Right_ShowsNextImagesOfTheDay_ThenWarnsOnShortPage()
        OpenDetail(0, "btnRight", "btnRight")

        Assert.Contains("これより後の記録画像はありません", Assert.Single(Messages))
        Assert.Equal({Rows(0, 30), Rows(30, 20), Rows(30, 20)}, mlstPages)
    End Sub

    <Fact>
    Public Sub Right_OnFullLastPage_WarnsAndKeepsPage()
        OpenDetail(18, "btnRight")

        Assert.Contains("これより後の記録画像はありません", Assert.Single(Messages))
        Assert.Equal({Rows(20, 30), Rows(20, 30)}, mlstPages)
    End Sub

    <Fact>
    Public Sub Left_ShowsThirtyImagesBeforeFirst()
        OpenDetail(28, "btnLeft")

        Assert.Empty(Messages)
        Assert.Equal({Rows(31, 19), Rows(1, 30)}, mlstPages)
    End Sub

    <Fact>
    Public Sub Left_WithFewerThanThirtyEarlier_ShowsFirstOfDay_ThenWarns()
        OpenDetail(18, "btnLeft", "btnLeft")

        Assert.Contains("これより前の記録画像はありません", Assert.Single(Messages))
        Assert.Equal({Rows(20, 30), Rows(0, 30), Rows(0, 30)}, mlstPages)
    End Sub

    <Fact>
    Public Sub Return_ClosesDetail_AndShowsMainWithItsPage()
        OpenDetail(0)

        Assert.Empty(Messages)
        Assert.True(Main.Visible)
        Assert.Equal(30, Captions(Main).Length)
        Assert.Equal("09:00", Captions(Main)(0))
    End Sub

    <Fact>
    Public Sub Actions_WithStickRemoved_ShowMessage_AndChangeNothing()
        OnDetail = Sub(frmDetail)
                       Directory.Delete(Stick, True)
                       Click(frmDetail, "btnRight")
                       Click(frmDetail, "btnLeft")
                       DoubleClick(frmDetail, 0)
                       mlstPages.Add(Captions(frmDetail))
                       Click(frmDetail, "btnReturn")
                   End Sub
        Search(0)
        DoubleClick(Main, 0)

        Assert.Equal(3, Messages.Count)
        Assert.All(Messages, Sub(strMessage) Assert.Contains("USBメモリを接続して下さい", strMessage))
        Assert.Equal(Rows(0, 30), mlstPages.Single())
    End Sub

End Class
