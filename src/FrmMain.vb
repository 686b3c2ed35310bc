' Indexes timestamp-named JPEG images found on removable drives in a local SQLite table and shows
' them as pages of thumbnails for one date, starting from a chosen time. On load,
' FncCheckConnectUSB(True) fills mlstImgFolder with the image folders it finds. The matching files
' are inserted into TB_IMAGES, and the smallest and largest names fill the range labels. Search,
' right and left query that table for one day, keep one image per distinct 12-character name
' prefix, stop at 30, and rebuild the ListView through FncCreateThumbnail. Double-click loads
' paths into PassFilesPath and opens FrmDetail modally. Every handler re-checks the drive first,
' and closing the form deletes the database file.
Imports System.Data.SQLite
Imports System.IO
Imports System.Management
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text

Public Class FrmMain

    Private Declare Function SendMessage Lib "user32.dll" _
     (ByVal hWnd As IntPtr, ByVal msg As Integer, _
      ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Const LVM_FIRST As Integer = &H1000
    ''' <summary>
    ''' Message id passed to SendMessage by SetListViewSpacing to set the gap between icons in
    ''' large-icon view.
    ''' </summary>
    Private Const LVM_SETICONSPACING As Integer = LVM_FIRST + 53

    ''' <summary>
    ''' Page size: the most thumbnails built per page, the threshold btnRight uses to decide whether
    ''' a later page can exist, and the LIMIT for the double-click query.
    ''' </summary>
    Private Const GC_I_MAX_DISPLAY_NUM As Integer = 30
    ''' <summary>
    ''' Thumbnail canvas size in pixels, a 4:3 box. btnSeach_Click assigns it to
    ''' ImageList1.ImageSize, so it also holds for pages rebuilt by the paging buttons.
    ''' </summary>
    Private Const GC_I_THUMBNAIL_WIDTH As Integer = 188
    Private Const GC_I_THUMBNAIL_HEIGHT As Integer = 141


    ''' <summary>
    ''' Only FncCheckConnectUSB(True) adds to this, and Form_Load scans each entry recursively for
    ''' image files.
    ''' </summary>
    Private mlstImgFolder As New List(Of String)
    ''' <summary>
    ''' Filled by lvList_DoubleClick with up to 30 image paths just before FrmDetail is shown. It is
    ''' exposed through PassFilesPath.
    ''' </summary>
    Private mlstPassFilesPath As New List(Of String)

    Property PassFilesPath As List(Of String)
        Get
            Return mlstPassFilesPath
        End Get
        Set(value As List(Of String))
            mlstPassFilesPath = value
        End Set
    End Property

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Dim parrImgFiles() As String = {}

            ' The True argument makes the check also collect every valid image folder into
            ' mlstImgFolder. On failure the check has already shown its own message, so the form
            ' just closes.
            If FncCheckConnectUSB(True) = False Then
                Me.Close()
                Exit Sub
            End If

            ' The first folder assigns the array and later folders are appended with Concat. With
            ' no folders the array stays empty and the empty-result branch below runs.
            For index As Integer = 0 To mlstImgFolder.Count - 1 Step 1
                If index = 0 Then
                    ' The name must be "20" followed by exactly 14 characters and ".jpeg". Later
                    ' code relies on this fixed width: characters 0-7 are the date and 8-11 are
                    ' the HH and MM shown in the list.
                    parrImgFiles = Directory.GetFiles(mlstImgFolder.Item(index), "20??????????????.jpeg", System.IO.SearchOption.AllDirectories)
                Else
                    parrImgFiles = parrImgFiles.Concat(Directory.GetFiles(mlstImgFolder.Item(index), "20??????????????.jpeg", System.IO.SearchOption.AllDirectories)).ToArray()
                End If
            Next

            ' Without any images there is nothing to index or browse, so the form closes instead
            ' of opening empty.
            If parrImgFiles.Length = 0 Then
                MessageBox.Show("USBメモリ内に画像が存在しません。" & Environment.NewLine &
                                "タブルックからUSBメモリに画像を出力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If


            ' The relative data source resolves against the process's current directory. SQLite
            ' creates the file if it does not exist yet.
            Using sqlConnection1 As New SQLiteConnection("Data Source=TABLOOK.DB")

                sqlConnection1.Open()

                Using sqlCommand As SQLiteCommand = sqlConnection1.CreateCommand()

                    Dim sbstr As New StringBuilder

                    ' The columns have no declared type, which SQLite accepts. IF NOT EXISTS lets
                    ' a leftover file from an earlier run be reused without error.
                    sbstr.Append("CREATE TABLE IF NOT EXISTS TB_IMAGES (")
                    sbstr.Append(" IMAGE_NAME NOT NULL")
                    sbstr.Append(", IMAGE_PATH NOT NULL")
                    sbstr.Append(" )")
                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.ExecuteNonQuery()

                    'ファイルパス、ファイル名を取得してDB登録

                    sbstr.Clear()

                    ' Every file goes into one multi-row INSERT. Single quotes in names and paths
                    ' are doubled so they stay inside the SQL string literals; for example, a path
                    ' containing a'b is written as 'a''b'.
                    sbstr.Append("INSERT INTO TB_IMAGES (")
                    sbstr.Append(" IMAGE_NAME")
                    sbstr.Append(", IMAGE_PATH")
                    sbstr.Append(" )")
                    sbstr.Append(" VALUES")

                    For index As Integer = 0 To parrImgFiles.Length - 1 Step 1

                        ' A comma goes before every value tuple except the first, giving VALUES
                        ' (..),(..),(..).
                        If index <> 0 Then
                            sbstr.Append(",")
                        End If

                        sbstr.Append("('" & Path.GetFileName(parrImgFiles(index)).Replace("'", "''") & "',")
                        sbstr.Append("'" & parrImgFiles(index).Replace("'", "''") & "')")

                    Next

                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.ExecuteNonQuery()

                    sbstr.Clear()

                    ' Because every name starts with fixed-width date and time digits, the text
                    ' MIN is also the earliest capture. The same holds for MAX and the latest
                    ' capture below.
                    sbstr.Append("SELECT")
                    sbstr.Append(" MIN(IMAGE_NAME)")
                    sbstr.Append(" FROM TB_IMAGES")

                    sqlCommand.CommandText = sbstr.ToString()
                    Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                    While sqlReader.Read()

                        ' Aggregate queries return a single row, so this loop body runs once. For
                        ' example, a name beginning 20ABCDEF becomes 20AB/CD/EF, and characters
                        ' 8-11 "0930" become "09：30" with a full-width colon.
                        lblDateFrom.Text = sqlReader(0).ToString.Substring(0, 8).Insert(4, "/").Insert(7, "/")
                        lblTimeFrom.Text = sqlReader(0).ToString.Substring(8, 4).Insert(2, "：")
                        ' The date picker starts on the earliest indexed date, so a first search
                        ' without changes finds data.
                        dtpDate.Text = lblDateFrom.Text

                    End While

                    sqlReader.Close()

                    sbstr.Clear()

                    sbstr.Append("SELECT")
                    sbstr.Append(" MAX(IMAGE_NAME)")
                    sbstr.Append(" FROM TB_IMAGES")

                    sqlCommand.CommandText = sbstr.ToString()
                    sqlReader = sqlCommand.ExecuteReader()

                    While sqlReader.Read()

                        lblDateTo.Text = sqlReader(0).ToString.Substring(0, 8).Insert(4, "/").Insert(7, "/")
                        lblTimeTo.Text = sqlReader(0).ToString.Substring(8, 4).Insert(2, "：")

                    End While

                    sqlReader.Close()

                End Using

                sqlConnection1.Close()

            End Using

            ' The spacing of 225 by 211 is larger than the 188 by 141 thumbnail, leaving room
            ' between icons and for each item's time label.
            SetListViewSpacing(lvList, 225, 211)

        Catch ex As Exception
            ' Any failure during load lands here, including the file scan, and the form closes.
            MessageBox.Show("データベースの接続に失敗しました。" & Environment.NewLine,
                           Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub

    Private Sub btnSeach_Click(sender As Object, e As EventArgs) Handles btnSeach.Click

        Try

            If FncCheckConnectUSB(False) = False Then
                Exit Sub
            End If

            ' This assumes the pickers display with "/" and "：" separators, so stripping them
            ' leaves an 8-digit date and a 4-digit HHMM that line up with the name layout.
            Dim strDate As String = dtpDate.Text.Replace("/", "")
            Dim strTime As String = dtpTime.Text.Replace("：", "")
            Dim strFileNameBefore As String = ""
            Dim lstFilesPath As New List(Of String)
            Dim iFixedWidth As Integer = GC_I_THUMBNAIL_WIDTH
            Dim iFixedHeight As Integer = GC_I_THUMBNAIL_HEIGHT

            ImageList1.ImageSize = New Size(iFixedWidth, iFixedHeight)
            lvList.LargeImageList = ImageList1

            Using sqlConnection As New SQLiteConnection("Data Source=TABLOOK.DB")

                sqlConnection.Open()

                Using sqlCommand As SQLiteCommand = sqlConnection.CreateCommand()

                    Dim sbstr As New StringBuilder

                    sbstr.Append("SELECT")
                    sbstr.Append(" IMAGE_NAME")
                    sbstr.Append(", IMAGE_PATH")
                    sbstr.Append(" FROM TB_IMAGES")
                    sbstr.Append(" WHERE")
                    ' LIKE 'date%' limits rows to one day. SQL SUBSTRING is 1-based, so position 9
                    ' for 4 characters is the same HHMM as .NET Substring(8, 4). Comparing
                    ' equal-width digit strings orders them like times.
                    sbstr.Append(" IMAGE_NAME LIKE @DATE")
                    sbstr.Append(" AND")
                    sbstr.Append(" SUBSTRING(IMAGE_NAME, 9, 4) >= @TIME")
                    sbstr.Append(" ORDER BY IMAGE_NAME")

                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.Parameters.AddWithValue("@DATE", strDate & "%")
                    sqlCommand.Parameters.AddWithValue("@TIME", strTime)
                    Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                    ' Rows arrive ordered by name, so images from the same minute are adjacent,
                    ' and only the first of each 12-character prefix is kept. For example, five
                    ' captures at 09:30 produce one thumbnail.
                    While sqlReader.Read()

                        Dim strFileName As String = sqlReader(0).ToString
                        Dim strFilePath As String = sqlReader(1).ToString
                        Dim strFileNameInDB As String = strFileName.Substring(0, 12)

                        If strFileNameInDB = strFileNameBefore Then
                            Continue While
                        End If

                        ' The cap is checked after the duplicate test, so a page holds 30 distinct
                        ' minutes. Reading stops at the 31st.
                        If lstFilesPath.Count >= GC_I_MAX_DISPLAY_NUM Then
                            Exit While
                        End If

                        lstFilesPath.Add(strFilePath)

                        strFileNameBefore = strFileNameInDB

                    End While

                    sqlReader.Close()

                End Using

                sqlConnection.Close()

            End Using

            ' The list is cleared only after a non-empty result, so a search with no hits keeps
            ' the current page on screen.
            If lstFilesPath.Count = 0 Then
                MessageBox.Show("この検索条件では、記録画像がありませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Items and images are cleared together so that image index n always belongs to item
            ' n, which lvList.Items.Add(text, index) relies on.
            lvList.Items.Clear()
            ImageList1.Images.Clear()

            For index As Integer = 0 To lstFilesPath.Count - 1 Step 1

                'ファイルパス、ファイル名を取得して画像を生成

                Dim Img As Image = Image.FromFile(lstFilesPath.Item(index))
                Dim strFileName As String = Path.GetFileName(lstFilesPath.Item(index)).Substring(0, 12)
                Dim ImgAfterConversion As Image = FncCreateThumbnail(Img, iFixedWidth, iFixedHeight)
                ' The full-size image is released once its thumbnail exists. Image.FromFile keeps
                ' the source file open until disposal.
                Img.Dispose()

                ImageList1.Images.Add(ImgAfterConversion)

                ' The item text uses an ASCII colon, while the range labels use a full-width one.
                ' For example, "0930" becomes "09:30".
                Dim strDateTime = strFileName.Substring(8, 4).Insert(2, ":")

                lvList.Items.Add(strDateTime, index)
                ' The Tag keeps the 12-character date-and-minute prefix. The paging and
                ' double-click handlers read their date and time anchors from it.
                lvList.Items(index).Tag = strFileName

            Next

            ' The paging buttons are enabled and recolored only after a search succeeds, because
            ' they read anchors from the items that search created.
            btnLeft.Enabled = True
            btnRight.Enabled = True
            btnLeft.BackColor = Color.FromArgb(6, 110, 178)
            btnRight.BackColor = Color.FromArgb(6, 110, 178)
            btnLeft.ForeColor = Color.White
            btnRight.ForeColor = Color.White

        Catch ex As Exception
            MessageBox.Show("記録画像の検索に失敗しました。" & Environment.NewLine,
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub lvList_DoubleClick(sender As Object, e As EventArgs) Handles lvList.DoubleClick

        Try

            If FncCheckConnectUSB(False) = False Then
                Exit Sub
            End If

            ' The clicked item's Tag gives the day (first 8 characters) and the start minute (next
            ' 4) for the query below.
            Dim strFileNameDB As String = lvList.SelectedItems.Item(0).Tag.ToString
            ' FrmDetail clears the list only when its load succeeds.
            mlstPassFilesPath.Clear()

            Using sqlConnection As New SQLiteConnection("Data Source=TABLOOK.DB")

                sqlConnection.Open()

                Using sqlCommand As SQLiteCommand = sqlConnection.CreateCommand()

                    Dim sbstr As New StringBuilder

                    sbstr.Append("SELECT")
                    sbstr.Append(" IMAGE_PATH")
                    sbstr.Append(" FROM TB_IMAGES")
                    sbstr.Append(" WHERE")
                    sbstr.Append(" IMAGE_NAME LIKE @DATE")
                    sbstr.Append(" AND")
                    sbstr.Append(" SUBSTRING(IMAGE_NAME, 9, 4) >= @TIME")
                    sbstr.Append(" ORDER BY IMAGE_NAME")
                    ' Unlike the thumbnail pages, this query keeps every image rather than one per
                    ' minute. It starts at the selected minute, includes it, and stops after 30
                    ' rows.
                    sbstr.Append(" LIMIT '" & GC_I_MAX_DISPLAY_NUM & "'")

                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.Parameters.AddWithValue("@DATE", strFileNameDB.Substring(0, 8) & "%")
                    sqlCommand.Parameters.AddWithValue("@TIME", strFileNameDB.Substring(8, 4))
                    Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                    While sqlReader.Read()

                        mlstPassFilesPath.Add(sqlReader(0).ToString)

                    End While

                    sqlReader.Close()

                End Using

                sqlConnection.Close()

            End Using

            ' The detail form is modal, and Using disposes it once it closes.
            Using subform As New FrmDetail

                subform.ShowDialog(Me)
                Me.Show()

            End Using

        Catch ex As Exception
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                          Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

        Try

            If FncCheckConnectUSB(False) = False Then
                Exit Sub
            End If

            Dim iResultCount As Integer = lvList.Items.Count

            ' A page with fewer than 30 items was already cut short by the end of that day's data,
            ' so no later images can exist. For example, 12 items give the message without a
            ' query.
            If iResultCount < GC_I_MAX_DISPLAY_NUM Then
                MessageBox.Show("この日付で、これより後の記録画像はありません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The last item on the page is the anchor. The strict > below starts at the next
            ' minute, so the anchor minute is not shown again.
            Dim strFileNameDB As String = lvList.Items(iResultCount - 1).Tag.ToString
            Dim strFileNameBefore As String = ""
            Dim lstFilesPath As New List(Of String)
            Dim iFixedWidth As Integer = GC_I_THUMBNAIL_WIDTH
            Dim iFixedHeight As Integer = GC_I_THUMBNAIL_HEIGHT

            Using sqlConnection As New SQLiteConnection("Data Source=TABLOOK.DB")

                sqlConnection.Open()

                Using sqlCommand As SQLiteCommand = sqlConnection.CreateCommand()

                    Dim sbstr As New StringBuilder

                    sbstr.Append("SELECT")
                    sbstr.Append(" IMAGE_NAME")
                    sbstr.Append(", IMAGE_PATH")
                    sbstr.Append(" FROM TB_IMAGES")
                    sbstr.Append(" WHERE")
                    sbstr.Append(" IMAGE_NAME LIKE @DATE")
                    sbstr.Append(" AND")
                    sbstr.Append(" SUBSTRING(IMAGE_NAME, 9, 4) > @TIME")
                    sbstr.Append(" ORDER BY IMAGE_NAME")


                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.Parameters.AddWithValue("@DATE", strFileNameDB.Substring(0, 8) & "%")
                    sqlCommand.Parameters.AddWithValue("@TIME", strFileNameDB.Substring(8, 4))
                    Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                    While sqlReader.Read()

                        Dim strFileName As String = sqlReader(0).ToString
                        Dim strFilePath As String = sqlReader(1).ToString
                        Dim strFileNameInDB As String = strFileName.Substring(0, 12)

                        If strFileNameInDB = strFileNameBefore Then
                            Continue While
                        End If

                        ' The same duplicate check and 30-item cap as the search build the next
                        ' page.
                        If lstFilesPath.Count >= GC_I_MAX_DISPLAY_NUM Then
                            Exit While
                        End If

                        lstFilesPath.Add(strFilePath)
                        strFileNameBefore = strFileNameInDB

                    End While

                    sqlReader.Close()

                End Using

                sqlConnection.Close()

            End Using

            ' An empty result leaves the current page unchanged, because clearing happens only
            ' after this check.
            If lstFilesPath.Count = 0 Then
                MessageBox.Show("この日付で、これより後の記録画像はありません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            lvList.Items.Clear()
            ImageList1.Images.Clear()

            For index As Integer = 0 To lstFilesPath.Count - 1 Step 1

                'ファイルパス、ファイル名を取得して画像を生成

                Dim Img As Image = Image.FromFile(lstFilesPath.Item(index))
                Dim strFileName As String = Path.GetFileName(lstFilesPath.Item(index)).Substring(0, 12)
                Dim ImgAfterConversion As Image = FncCreateThumbnail(Img, iFixedWidth, iFixedHeight)
                Img.Dispose()

                ImageList1.Images.Add(ImgAfterConversion)

                Dim strDateTime = strFileName.Substring(8, 4).Insert(2, ":")

                lvList.Items.Add(strDateTime, index)
                lvList.Items(index).Tag = strFileName

            Next

        Catch ex As Exception
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                           Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

        Try

            If FncCheckConnectUSB(False) = False Then
                Exit Sub
            End If

            ' The first item on the page is the anchor. The strict < below collects only earlier
            ' minutes of the same day.
            Dim strFileNameDB As String = lvList.Items.Item(0).Tag.ToString
            Dim strFileNameBefore As String = ""
            Dim lstFilesPath As New List(Of String)
            Dim iFixedWidth As Integer = GC_I_THUMBNAIL_WIDTH
            Dim iFixedHeight As Integer = GC_I_THUMBNAIL_HEIGHT

            Using sqlConnection As New SQLiteConnection("Data Source=TABLOOK.DB")

                sqlConnection.Open()

                Using sqlCommand As SQLiteCommand = sqlConnection.CreateCommand()

                    Dim sbstr As New StringBuilder

                    sbstr.Append("SELECT")
                    sbstr.Append(" IMAGE_NAME")
                    sbstr.Append(", IMAGE_PATH")
                    sbstr.Append(" FROM TB_IMAGES")
                    sbstr.Append(" WHERE")
                    sbstr.Append(" IMAGE_NAME LIKE @DATE")
                    sbstr.Append(" AND")
                    sbstr.Append(" SUBSTRING(IMAGE_NAME, 9, 4) < @TIME")
                    sbstr.Append(" ORDER BY IMAGE_NAME")

                    sqlCommand.CommandText = sbstr.ToString()
                    sqlCommand.Parameters.AddWithValue("@DATE", strFileNameDB.Substring(0, 8) & "%")
                    sqlCommand.Parameters.AddWithValue("@TIME", strFileNameDB.Substring(8, 4))
                    Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                    ' This read has no cap. It gathers every earlier distinct minute so that the
                    ' last 30 of them can be taken afterwards.
                    While sqlReader.Read()

                        Dim strFileName As String = sqlReader(0).ToString
                        Dim strFilePath As String = sqlReader(1).ToString
                        Dim strFileNameInDB As String = strFileName.Substring(0, 12)

                        If strFileNameInDB = strFileNameBefore Then
                            Continue While
                        End If

                        lstFilesPath.Add(strFilePath)
                        strFileNameBefore = strFileNameInDB

                    End While

                    sqlReader.Close()

                End Using

                sqlConnection.Close()

            End Using

            If lstFilesPath.Count = 0 Then
                MessageBox.Show("この日付で、これより前の記録画像はありません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' When fewer than 30 earlier minutes exist, the page is refilled with the first 30
            ' distinct minutes of the whole day, so it stays full. For example, with 10 earlier
            ' minutes the new page shows those 10 plus the first 20 of the old page.
            If lstFilesPath.Count < GC_I_MAX_DISPLAY_NUM Then

                lvList.Items.Clear()
                ImageList1.Images.Clear()

                lstFilesPath.Clear()

                strFileNameBefore = ""

                Using sqlConnection As New SQLiteConnection("Data Source=TABLOOK.DB")

                    sqlConnection.Open()

                    Using sqlCommand As SQLiteCommand = sqlConnection.CreateCommand()

                        Dim sbstr As New StringBuilder

                        sbstr.Append("SELECT")
                        sbstr.Append(" IMAGE_NAME")
                        sbstr.Append(", IMAGE_PATH")
                        sbstr.Append(" FROM TB_IMAGES")
                        sbstr.Append(" WHERE")
                        sbstr.Append(" IMAGE_NAME LIKE @DATE")
                        sbstr.Append(" ORDER BY IMAGE_NAME")

                        sqlCommand.CommandText = sbstr.ToString()
                        ' This query has no time condition, so it reads the day from its first
                        ' image onward.
                        sqlCommand.Parameters.AddWithValue("@DATE", strFileNameDB.Substring(0, 8) & "%")
                        Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader()

                        While sqlReader.Read()

                            Dim strFileName As String = sqlReader(0).ToString
                            Dim strFilePath As String = sqlReader(1).ToString
                            Dim strFileNameInDB As String = strFileName.Substring(0, 12)

                            If strFileNameInDB = strFileNameBefore Then
                                Continue While
                            End If

                            If lstFilesPath.Count >= GC_I_MAX_DISPLAY_NUM Then
                                Exit While
                            End If

                            lstFilesPath.Add(strFilePath)
                            strFileNameBefore = strFileNameInDB

                        End While

                        sqlReader.Close()

                    End Using

                    sqlConnection.Close()

                End Using

            Else

                lvList.Items.Clear()
                ImageList1.Images.Clear()

                ' Otherwise, the 30 minutes just before the anchor are taken in ascending order:
                ' reverse, keep the first 30, then reverse back. For example, 45 earlier minutes
                ' leave entries 16 to 45.
                lstFilesPath.Reverse()
                lstFilesPath = lstFilesPath.GetRange(0, GC_I_MAX_DISPLAY_NUM)
                lstFilesPath.Reverse()

            End If

            ' This loop is shared by both branches and rebuilds the page in list order, so item
            ' index matches image index.
            For index As Integer = 0 To lstFilesPath.Count - 1 Step 1

                'ファイルパス、ファイル名を取得して画像を生成

                Dim Img As Image = Image.FromFile(lstFilesPath.Item(index))
                Dim strFileName As String = Path.GetFileName(lstFilesPath.Item(index)).Substring(0, 12)
                Dim ImgAfterConversion As Image = FncCreateThumbnail(Img, iFixedWidth, iFixedHeight)
                Img.Dispose()

                ImageList1.Images.Add(ImgAfterConversion)

                Dim strDateTime = strFileName.Substring(8, 4).Insert(2, ":")

                lvList.Items.Add(strDateTime, index)
                lvList.Items(index).Tag = strFileName

            Next

        Catch ex As Exception
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                          Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub SubApplicationClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' The file is deleted from the executable's folder. File.Delete does not throw when the
        ' file is absent.
        Dim strCurrentPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        File.Delete(strCurrentPath & "/TABLOOK.DB")

    End Sub

    Private Function FncCheckConnectUSB(bFirstCfm As Boolean) As Boolean

        Try

            Dim dtFolder As Date = Now
            ' In Win32_LogicalDisk, DriveType 2 marks removable disks, so only those drives are
            ' searched.
            Dim strQuery As String = "SELECT * FROM Win32_LogicalDisk where DriveType='2'"
            Dim bFind As Boolean

            For Each itDisk As ManagementObject In New ManagementObjectSearcher("root\CIMV2", strQuery).Get()

                ' ルートディレクトリ
                Dim strDir As String = itDisk.GetPropertyValue("DeviceID").ToString() & "/Android/data/com.MoveRecImgOut/img_out"

                ' ファイル名を取得
                If Directory.Exists(strDir) Then

                    ' The first layout is searched recursively for folders named "20" plus 8 more
                    ' characters, which are checked further below.
                    Dim itDirectories As IEnumerable(Of String) = Directory.EnumerateDirectories(strDir, "20????????", System.IO.SearchOption.AllDirectories)

                    If itDirectories.Count = 0 Then
                        'OK
                    Else

                        For index = 0 To itDirectories.Count - 1
                            Dim strFolderName As String = Path.GetFileName(itDirectories(index))
                            ' The last 10 characters must be digits. They are rebuilt as
                            ' "yyyy/MM/dd HH:00:00", and Date.TryParse then rejects impossible
                            ' values such as month 13 or hour 25, so those folders are skipped.
                            Dim pattern = "[0-9]{10}$"

                            If System.Text.RegularExpressions.Regex.IsMatch(strFolderName, pattern) Then
                                strFolderName = strFolderName.Substring(0, 4) & "/" & strFolderName.Substring(4, 2) & "/" & strFolderName.Substring(6, 2) & " " & strFolderName.Substring(8, 2) & ":00:00"
                                If Date.TryParse(strFolderName, dtFolder) Then
                                    ' When collecting, every valid folder on this drive is added.
                                    ' When only checking, the first valid folder is enough and the
                                    ' method returns at once.
                                    If bFirstCfm Then
                                        bFind = True
                                        mlstImgFolder.Add(itDirectories(index))
                                    Else
                                        bFind = True
                                        Return True
                                    End If
                                End If
                            End If
                        Next


                        ' After the first drive with any valid folder, the method returns, so
                        ' folders on any further drive are not collected.
                        If bFind Then
                            Return True
                        End If

                    End If

                End If
            Next

            ' The second layout is searched only when the first produced nothing on any drive.
            ' Here images sit in two-character hour folders inside 8-digit date folders.
            If bFind = False Then

                For Each itDisk As ManagementObject In New ManagementObjectSearcher("root\CIMV2", strQuery).Get()

                    ' ルートディレクトリ
                    Dim strDir As String = itDisk.GetPropertyValue("DeviceID").ToString() & "/Android/data/com.movementrecorder/img"

                    ' ファイル名を取得
                    If Directory.Exists(strDir) Then

                        Dim itDirectories1 As IEnumerable(Of String) = Directory.EnumerateDirectories(strDir, "20??????", System.IO.SearchOption.AllDirectories)

                        If itDirectories1.Count = 0 Then
                            'OK
                        Else

                            For index = 0 To itDirectories1.Count - 1
                                Dim strFolderName As String = Path.GetFileName(itDirectories1(index))
                                Dim pattern = "[0-9]{8}$"

                                If System.Text.RegularExpressions.Regex.IsMatch(strFolderName, pattern) Then
                                    ' The 8 digits are rebuilt as "yyyy/MM/dd" so Date.TryParse
                                    ' can reject folders that are not real dates.
                                    strFolderName = strFolderName.Substring(0, 4) & "/" & strFolderName.Substring(4, 2) & "/" & strFolderName.Substring(6)
                                    If Date.TryParse(strFolderName, dtFolder) Then
                                        ' Only the hour folders themselves are added, not the date
                                        ' folder. The two-digit regex checks the form of the name
                                        ' but not whether the hour lies between 00 and 23.
                                        Dim itDirectories2 As IEnumerable(Of String) = Directory.EnumerateDirectories(itDirectories1(index), "??", System.IO.SearchOption.AllDirectories)
                                        If itDirectories2.Count = 0 Then
                                            'OK
                                        Else
                                            For index2 = 0 To itDirectories2.Count - 1
                                                Dim strHourName As String = Path.GetFileName(itDirectories2(index2))
                                                Dim pattern2 = "[0-9]{2}$"
                                                If System.Text.RegularExpressions.Regex.IsMatch(strHourName, pattern2) Then
                                                    If bFirstCfm Then
                                                        bFind = True
                                                        mlstImgFolder.Add(itDirectories2(index2))
                                                    Else
                                                        bFind = True
                                                        Return True
                                                    End If

                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next

                            If bFind Then
                                Return True
                            End If

                        End If

                    End If
                Next

            End If

            ' When nothing is found, throwing sends control to the shared catch. That same path
            ' handles WMI and file-system errors, so every failure shows one message and returns
            ' False.
            If bFind = False Then
                Throw New Exception
            End If

        Catch ex As Exception

            MessageBox.Show("タブルックから画像を出力したUSBメモリを接続して下さい。" & Environment.NewLine,
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function

    Private Shared Sub SetListViewSpacing(lst As ListView, ByVal x As Integer, ByVal y As Integer)
        ' The lParam packs x into the high 16 bits and y into the low 16 bits. For example, 225
        ' and 211 give 225 * 65536 + 211 = 14745811.
        SendMessage(lst.Handle, LVM_SETICONSPACING, 0, x * &H10000 + y)
    End Sub

    ''' <summary>
    ''' Fits the image inside the canvas while keeping its aspect ratio, centers it, and fills the
    ''' unused border with black. The caller owns the returned bitmap; in this form it is handed to
    ''' ImageList1.
    ''' </summary>
    Public Function FncCreateThumbnail(ByVal image As Image, ByVal iWidth As Integer, ByVal iHeight As Integer) As Image

        ' Imageオブジェクトの作成
        Dim canvas = New Bitmap(iWidth, iHeight)
        Dim g = Graphics.FromImage(canvas)
        g.FillRectangle(Brushes.Black, 0, 0, iWidth, iHeight)

        ' 幅の拡大率・高さの拡大率を求める
        Dim widthScale As Double = CDbl(iWidth) / image.Width
        Dim heightScale As Double = CDbl(iHeight) / image.Height
        ' The smaller of the two scales lets both dimensions fit. For example, a 1080 by 1920
        ' portrait image against 188 by 141 uses 141/1920 = 0.0734375, giving a width of about
        ' 79.3, converted to 79, and a height of 141.
        Dim scale As Double = Math.Min(widthScale, heightScale)
        Dim width As Integer = image.Width * scale
        Dim height As Integer = image.Height * scale

        ' The offsets center the scaled image. In that example, x is (188 - 79) \ 2 = 54 and y is
        ' 0, leaving black bars left and right.
        g.DrawImage(image, (iWidth - width) \ 2, (iHeight - height) \ 2, width, height)
        g.Dispose()

        Return canvas

    End Function

End Class
