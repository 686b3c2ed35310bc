''' <summary>
''' Jobs 2 to 6: FrmMain's search, paging, opening a minute and closing, on the stick of AddDay.
''' </summary>
Public Class MainTests
    Inherits FormTest

    ''' <summary>
    ''' Each test gets a new instance, so every test starts on the same stick: 09:00 to 09:44 of
    ''' 2021/11/24, two images in minutes 0, 10, 20, 30 and 40, and one image of the next day.
    ''' </summary>
    Public Sub New()
        AddDay()
    End Sub

    ''' <summary>The captions HH:mm of the minutes from 09:iFirst on.</summary>
    Private Shared Function Minutes(iFirst As Integer, iCount As Integer) As String()
        ' Minutes(10, 3) gives 09:10, 09:11 and 09:12.
        Return Enumerable.Range(iFirst, iCount).Select(Function(iMinute) "09:" & iMinute.ToString("00")).ToArray()
    End Function

    <Fact>
    Public Sub Search_ShowsThirtyDistinctMinutes_AndEnablesPaging()
        Search(0)

        Assert.Empty(Messages)
        ' Minutes 09:00, 09:10 and 09:20 hold two images each but show once, so the page is the
        ' first 30 minutes.
        Assert.Equal(Minutes(0, 30), Captions(Main))
        ' The thumbnail's Tag carries its minute as yyyyMMddHHmm, here 09:29.
        Assert.Equal("202111240929", Find(Of ListView)(Main, "lvList").Items(29).Tag)
        Assert.True(Find(Of Button)(Main, "btnLeft").Enabled)
        Assert.True(Find(Of Button)(Main, "btnRight").Enabled)
    End Sub

    <Fact>
    Public Sub Search_WithNoResult_WarnsAndKeepsPage()
        Search(0)
        Find(Of DateTimePicker)(Main, "dtpTime").Value = New Date(2021, 11, 24, 23, 0, 0)
        Click(Main, "btnSeach")

        Assert.Contains("記録画像がありませんでした", Assert.Single(Messages))
        Assert.Equal(Minutes(0, 30), Captions(Main))
    End Sub

    <Fact>
    Public Sub Search_WithUnreadableImage_ShowsError()
        ' This text file, named as 09:45:00, is the only image at or after 09:45, so the search
        ' must read it and fail.
        File.WriteAllText(Path.Combine(Stick, NEW_LAYOUT & "2021112409", "2021112409450000.jpeg"), "no image")
        Search(45)

        Assert.Contains("記録画像の検索に失敗しました", Assert.Single(Messages))
    End Sub

    <Fact>
    Public Sub Right_ShowsLaterMinutesOfTheDay_ThenWarnsOnShortPage()
        Search(0)
        Click(Main, "btnRight")

        ' Only 15 minutes, 09:30 to 09:44, follow the first page, so this page is short.
        Assert.Equal(Minutes(30, 15), Captions(Main))
        Click(Main, "btnRight")
        Assert.Contains("これより後の記録画像はありません", Assert.Single(Messages))
        Assert.Equal(Minutes(30, 15), Captions(Main))
    End Sub

    <Fact>
    Public Sub Right_OnFullLastPage_WarnsAndKeepsPage()
        ' From 09:15 exactly 30 minutes remain, so the first page is already the last and full.
        Search(15)
        Click(Main, "btnRight")

        Assert.Contains("これより後の記録画像はありません", Assert.Single(Messages))
        Assert.Equal(Minutes(15, 30), Captions(Main))
    End Sub

    <Fact>
    Public Sub Left_ShowsThirtyMinutesBeforeFirst()
        Search(40)
        Click(Main, "btnLeft")

        Assert.Empty(Messages)
        Assert.Equal(Minutes(10, 30), Captions(Main))
    End Sub

    <Fact>
    Public Sub Left_WithFewerThanThirtyEarlier_ShowsFirstOfDay_ThenWarns()
        Search(15)
        ' Only 15 minutes lie before 09:15, so Left falls back to the first 30 of the day.
        Click(Main, "btnLeft")

        Assert.Equal(Minutes(0, 30), Captions(Main))
        Click(Main, "btnLeft")
        Assert.Contains("これより前の記録画像はありません", Assert.Single(Messages))
        Assert.Equal(Minutes(0, 30), Captions(Main))
    End Sub

    <Fact>
    Public Sub DoubleClick_OpensDetailOwnedByMain_WithImagesFromThatMinute()
        Dim strOwner As String = Nothing
        Dim captionsSeen() As String = Nothing
        ' FormTest's detail timer runs this while the detail window is open, and it must close the
        ' window with 戻る.
        OnDetail = Sub(frmDetail)
                       strOwner = frmDetail.Owner?.Name
                       captionsSeen = Captions(frmDetail)
                       Click(frmDetail, "btnReturn")
                   End Sub
        Search(0)
        DoubleClick(Main, 10)

        Assert.Empty(Messages)
        Assert.Equal("FrmMain", strOwner)
        Assert.Equal(30, captionsSeen.Length)
        Assert.Equal({"09:10:00", "09:10:30", "09:11:00"}, captionsSeen.Take(3))
        ' From 09:10:00 the 30 images are 09:10, 09:20 and 09:30 twice each plus 24 single
        ' minutes, ending at 09:36:00.
        Assert.Equal("09:36:00", captionsSeen.Last())
    End Sub

    <Fact>
    Public Sub Close_EndsProgram_AndDeletesIndex()
        Search(0)
        Click(Main, "btnClose")

        Assert.True(Main.IsDisposed)
        Assert.False(File.Exists("TABLOOK.DB"))
    End Sub

    <Fact>
    Public Sub Actions_WithStickRemoved_ShowMessage_AndChangeNothing()
        Search(0)
        Directory.Delete(Stick, True)

        Click(Main, "btnSeach")
        Click(Main, "btnRight")
        Click(Main, "btnLeft")
        DoubleClick(Main, 0)

        ' A detail window opened by the double-click would add "FrmDetail left open" and fail the
        ' next check.
        Assert.Equal(4, Messages.Count)
        Assert.All(Messages, Sub(strMessage) Assert.Contains("USBメモリを接続して下さい", strMessage))
        Assert.Equal(Minutes(0, 30), Captions(Main))
    End Sub

End Class
