''' <summary>Job 1: the start of FrmMain.</summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub Start_ShowsRangeOfImages_AndCloseDeletesIndex()
        ' The earliest image is 09:30:30 of 2021/11/24 and the latest 10:45:00 of 2021/11/25; the
        ' labels keep only hour and minute, with a full-width colon.
        AddImages(NEW_LAYOUT & "2021112409", "2021112409303000", "2021112409313000")
        AddImages(NEW_LAYOUT & "2021112510", "2021112510450000")

        ShowMain()

        Assert.Empty(Messages)
        Assert.Equal("2021/11/24", Find(Of Label)(Main, "lblDateFrom").Text)
        Assert.Equal("09：30", Find(Of Label)(Main, "lblTimeFrom").Text)
        Assert.Equal("2021/11/25", Find(Of Label)(Main, "lblDateTo").Text)
        Assert.Equal("10：45", Find(Of Label)(Main, "lblTimeTo").Text)
        Assert.Equal(#11/24/2021#, Find(Of DateTimePicker)(Main, "dtpDate").Value.Date)
        ' The index exists while FrmMain is open and is deleted when it closes.
        Assert.True(File.Exists("TABLOOK.DB"))
        Main.Close()
        Assert.False(File.Exists("TABLOOK.DB"))
    End Sub

    <Fact>
    Public Sub Start_WithoutStick_ShowsMessageAndCloses()
        ' No image was added, so the folder named in FINDPC_REMOVABLE_DRIVES does not exist,
        ' though the stub still lists it as a drive.
        ShowMain()

        Assert.Contains("USBメモリを接続して下さい", Assert.Single(Messages))
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub Start_WithNoMatchingImage_ShowsMessageAndCloses()
        ' The only file has a name that is no date and time.
        AddImages(NEW_LAYOUT & "2021112409", "IMG_0001")

        ShowMain()

        Assert.Contains("USBメモリ内に画像が存在しません", Assert.Single(Messages))
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub Start_ReadsOldLayout_WhenNoDriveHasTheNewOne()
        ' The old layout nests an hour folder inside a date folder, yyyyMMdd/HH.
        AddImages(OLD_LAYOUT & "20211015/08", "2021101508150000")
        AddImages(OLD_LAYOUT & "20211016/17", "2021101617200000")

        ShowMain()

        Assert.Empty(Messages)
        Assert.Equal("2021/10/15", Find(Of Label)(Main, "lblDateFrom").Text)
        Assert.Equal("2021/10/16", Find(Of Label)(Main, "lblDateTo").Text)
        Assert.Equal("17：20", Find(Of Label)(Main, "lblTimeTo").Text)
    End Sub

    <Fact>
    Public Sub Start_SkipsFolderThatIsNoRealDateAndHour()
        AddImages(NEW_LAYOUT & "2021112409", "2021112409303000")
        ' Month 13 makes this folder no real date, so its later-looking image is skipped and
        ' 2021/11/24 09:30 stays the latest.
        AddImages(NEW_LAYOUT & "2021132409", "2021132409000000")

        ShowMain()

        Assert.Equal("2021/11/24", Find(Of Label)(Main, "lblDateTo").Text)
        Assert.Equal("09：30", Find(Of Label)(Main, "lblTimeTo").Text)
    End Sub

End Class
