' Shows up to 30 thumbnails of recorded images from a single day and lets the user page forward
' and back through that day. Form_Load takes its first page of file paths from the owning FrmMain.
' The arrow buttons query the TB_IMAGES table in a local SQLite file for the next or previous
' block of names with the same date prefix. Every page is rebuilt the same way: ImageList1 is
' cleared, each file is shrunk by FncCreateThumbnail, and a ListView item is added whose image
' index equals its row index and whose Tag holds the full path. Each navigation handler, and the
' double-click handler, first calls FncCheckConnectUSB and stops when it returns False.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Public Class FrmDetail

#Region "クラス変数定義"
    ''' <summary>
    ''' Base value of the Win32 ListView message range; LVM_SETICONSPACING is this plus 53, which is
    ''' 0x1035.
    ''' </summary>
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_SETICONSPACING As Integer = LVM_FIRST + 53

    ''' <summary>
    ''' Page size. It is the LIMIT for every query and the threshold that btnRight_Click and
    ''' btnLeft_Click use to tell a full page from a partial one.
    ''' </summary>
    Private Const GC_I_MAX_DISPLAY_NUM As Integer = 30      '最大表示数
    Private Const GC_I_THUMBNAIL_WIDTH As Integer = 188     'サムネイル幅
    Private Const GC_I_THUMBNAIL_HEIGHT As Integer = 141    'サムネイル高さ
#End Region

#Region "Win32APIの宣言"
    ''' <summary>
    ''' Plain user32 SendMessage with every argument narrowed to Int32; only SetListViewSpacing uses
    ''' it.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr,
                                                                               ByVal msg As Int32,
                                                                               ByVal wParam As Int32,
                                                                               ByVal lParam As Int32) As Int32
#End Region


    '-------------------------------------------------------------------------------------------------------
    '　処理名：フォームロード処理                            【イベント(メイン)】
    '　機能：開始処理を行う
    '　制御：1.呼び出し元のリストから画像パスを取得
    '　　　　2.記録日時ラベルを設定
    '　　　　3.サムネイル表示形式を設定
    '　　　　4.サムネイルを生成してリストに表示
    '　備考：なし
    '-------------------------------------------------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure in here, such as a missing file, an unreadable image or a file name shorter
        ' than 14 characters, shows one error box and closes the form. The date label comes from
        ' the first path's name: its first 8 characters "YYYYMMDD" become "YYYY/MM/DD" after
        ' inserting "/" at index 4 and then at index 7.
        Try

            '1.呼び出し元で読み込んだ画像パスのリストを取得(最後にﾘｽﾄをクリア)
            Dim lstFilesPath As List(Of String) = CType(Me.Owner, FrmMain).PassFilesPath
            '記録日時ラベル設定
            Me.lblRecDateTime.Text = Path.GetFileName(lstFilesPath(0)).Substring(0, 8).Insert(4, "/").Insert(7, "/")

            '2.画像リストから元画像を取得し、サムネイルを生成
            Dim imgWidth As Integer = GC_I_THUMBNAIL_WIDTH      'サムネイル幅
            Dim imgHeight As Integer = GC_I_THUMBNAIL_HEIGHT    'サムネイル高さ
            ' ImageList rescales every added image to ImageSize, so it is set before any image is
            ' added; the thumbnails are already built at exactly this size.
            Me.ImageList1.ImageSize = New Size(imgWidth, imgHeight)
            ' Set before items are added so that the image index given to each item resolves
            ' against this list in large-icon view.
            Me.lvList.LargeImageList = Me.ImageList1

            'ListViewの全てのアイテムの間隔を設定
            SetListViewSpacing(Me.lvList, 180, 211)

            ' Row index, ImageList index and ListView item index stay equal only because both
            ' collections are empty when the loop starts.
            For iRowCnt As Integer = 0 To lstFilesPath.Count - 1
                '画像を読込
                Dim img As Image = Bitmap.FromFile(lstFilesPath(iRowCnt))
                ' The thumbnail is a separate bitmap, so the decoded original can be disposed
                ' right away, which releases its handle on the file.
                Dim imgTmp As Image = FncCreateThumbnail(img, imgWidth, imgHeight)
                img.Dispose()
                ' The thumbnail is never disposed here; ImageList1 keeps it for the rest of the
                ' form's life.
                Me.ImageList1.Images.Add(imgTmp)

                '2.3.リストに画像を追加
                Dim strTime As String = Path.GetFileName(lstFilesPath(iRowCnt)).Substring(8, 6).Insert(2, ":").Insert(5, ":")
                ' The caption shows six of the name's time characters, starting at index 8:
                ' "123456" becomes "12:34:56" after inserting ":" at index 2 and then at index 5.
                Me.lvList.Items.Add(strTime, iRowCnt)
                ' The Tag holds the full path. The double-click handler opens it, and the arrow
                ' buttons read the first or last Tag to find where the current page starts or
                ' ends.
                Me.lvList.Items(iRowCnt).Tag = lstFilesPath(iRowCnt)
            Next

            ' This line runs only after every thumbnail was built; any exception skips it.
            lstFilesPath.Clear()
        Catch ex As Exception
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            ' Closing here also ends a load that failed partway.
            Me.Close()
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    '　処理名：リストビューダブルクリック処理                【イベント(リストビュータブ)】
    '　機能：リストビューダブルクリック処理を行う
    '　制御：1.クリックされたサムネイルの画像を表示
    '　備考：なし
    '-------------------------------------------------------------------------------------------------------
    Private Sub lvList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvList.DoubleClick
        'USB接続されていない場合は処理終了
        If Not FncCheckConnectUSB() Then
            ' FncCheckConnectUSB has already shown its own message by the time it returns False.
            Exit Sub
        End If

        '表示された画像を元のサイズで表示
        System.Diagnostics.Process.Start(Me.lvList.SelectedItems(0).Tag.ToString())

    End Sub

    '-------------------------------------------------------------------------------------------------------
    '　処理名：▶ボタンクリック処理                       【イベント(▶ボタン)】
    '　機能：▶ボタンクリック処理を行う
    '　制御：1.データベースから後続の画像パスを読込む
    '　　　　2.現在表示されている画像より後の画像を表示する
    '　備考：なし
    '-------------------------------------------------------------------------------------------------------
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        ' Any exception after the USB check lands in the catch below. The page is rebuilt only
        ' after a query returns rows, so a failure during the query leaves the current page as it
        ' was.
        Try
            'USB接続されていない場合は処理終了
            If Not FncCheckConnectUSB() Then Exit Sub

            '1.リスト内のデータ件数が最大表示数未満であれば「これより後の記録画像はありません」と表示し終了
            Dim intItemsCnt As Integer = Me.lvList.Items.Count
            ' A page shorter than 30 items can only hold the last images of the day, so no query
            ' is made. This relies on every page being filled up to the limit whenever enough rows
            ' exist.
            If intItemsCnt < GC_I_MAX_DISPLAY_NUM Then
                MessageBox.Show("この日付で、これより後の記録画像はありません。",
                                Me.Text,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                ' The current page stays untouched.
                Exit Sub
            End If

            '2.リストの一番下の画像と同じ日付で、それより後の時刻の画像を最大表示数まで昇順に読込む
            'リストに読込んだ画像が無ければ「これより後の記録画像はありません」と表示し終了
            Dim lstFilesPath As New List(Of String)

            ' The first 16 characters of the last item's file name are taken as the key:
            ' characters 0–7 are the date and 8–15 the time part that the query compares against.
            Dim strTimeStamp As String = Path.GetFileName(Me.lvList.Items(intItemsCnt - 1).Tag.ToString()).Substring(0, 16)
            Dim iImgWidth As Integer = GC_I_THUMBNAIL_WIDTH
            Dim iImgHeight As Integer = GC_I_THUMBNAIL_HEIGHT
            ' The relative data source is resolved against the process's current directory.
            Using objDB As New SQLiteConnection("Data Source=TABLOOK.DB")
                objDB.Open()
                Using objCmd = objDB.CreateCommand()
                    Dim sbSql As New StringBuilder()
                    sbSql.Append("SELECT")
                    sbSql.Append(" IMAGE_PATH")
                    sbSql.Append(" FROM TB_IMAGES")
                    sbSql.Append(" WHERE")

                    ' The date prefix plus "%" limits rows to the same day. For example, a key
                    ' beginning "YYYYMMDD" gives the pattern "YYYYMMDD%".
                    sbSql.Append(" IMAGE_NAME LIKE @DATE_PREFIX")

                    sbSql.Append(" AND")

                    ' SQL positions are 1-based, so SUBSTRING(IMAGE_NAME, 9, 8) is the same slice
                    ' as .NET Substring(8, 8). Because both sides are fixed-width digit text,
                    ' string ">" orders them by time.
                    sbSql.Append(" SUBSTRING(IMAGE_NAME, 9, 8) > @TIME")

                    '昇順
                    sbSql.Append(" ORDER BY IMAGE_NAME")
                    ' The limit is concatenated into the SQL as text; the date and time values go
                    ' in as parameters.
                    sbSql.Append(" LIMIT '" & GC_I_MAX_DISPLAY_NUM & "'")

                    objCmd.CommandText = sbSql.ToString()
                    objCmd.Parameters.AddWithValue("@DATE_PREFIX", strTimeStamp.Substring(0, 8) & "%")
                    objCmd.Parameters.AddWithValue("@TIME", strTimeStamp.Substring(8, 8))
                    ' Only column 0 (IMAGE_PATH) is read from each row, in the ascending name
                    ' order given by the query.
                    Dim r As SQLiteDataReader = objCmd.ExecuteReader()
                    While r.Read()
                        lstFilesPath.Add(r(0).ToString())
                    End While
                    r.Close()
                End Using
                objDB.Close()
            End Using

            ' With no later rows, the current page is kept and only the warning is shown.
            If lstFilesPath.Count = 0 Then
                MessageBox.Show("この日付で、これより後の記録画像はありません。",
                                Me.Text,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            End If

            '3.サムネイル生成と画像表示
            '読み込んだリストをもとにサムネイル生成と画像表示を行う

            '画像をリストをクリア
            Me.lvList.Items.Clear()
            ' Both collections are cleared together, so the new rows start again at index 0 in
            ' each.
            Me.ImageList1.Images.Clear()

            '画像を読み込んでサムネイルを生成
            For iRowCnt As Integer = 0 To lstFilesPath.Count - 1
                '画像を読込
                Dim img As Image = Bitmap.FromFile(lstFilesPath(iRowCnt))
                ' Same per-image pipeline as Form_Load: decode, build the thumbnail, dispose the
                ' original, then add the item with a matching index and set its Tag.
                Dim imgTmp As Image = FncCreateThumbnail(img, iImgWidth, iImgHeight)
                img.Dispose()
                Me.ImageList1.Images.Add(imgTmp)

                '画面に表示
                Dim strTime As String = Path.GetFileName(lstFilesPath(iRowCnt)).Substring(8, 6).Insert(2, ":").Insert(5, ":")
                Me.lvList.Items.Add(strTime, iRowCnt)
                Me.lvList.Items(iRowCnt).Tag = lstFilesPath(iRowCnt)
            Next

        Catch ex As Exception
            ' Unlike Form_Load, the form stays open after a failure.
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    '　処理名：◀ボタンクリック処理                       【イベント(◀ボタン)】
    '　機能：◀ボタンクリック処理を行う
    '　制御：1.現在表示されている画像より前の画像を表示する
    '　備考：なし
    '-------------------------------------------------------------------------------------------------------
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        ' Pages backward from the first item. It first asks for up to 30 rows just before that
        ' item. If fewer come back, it shows the day's first 30 rows instead, so that the page
        ' stays full.
        Try
            'USB接続されていない場合は処理終了
            If Not FncCheckConnectUSB() Then Exit Sub

            '1.現在表示されている画像より前の画像を表示する
            '1-1.リストの一番上の画像と同じ日付で、それより時刻が前の画像を後ろから抽出する
            Dim strTimeStamp As String = Path.GetFileName(Me.lvList.Items(0).Tag.ToString()).Substring(0, 16)
            Dim lstFilesPath As New List(Of String)

            'データベースから表示対象の画像ファイルパスを最大30件読込む
            '候補となる画像が無ければ「この日付で、これより前の記録画像はありません」と表示し処理終了
            Dim iImgWidth As Integer = GC_I_THUMBNAIL_WIDTH
            Dim iImgHeight As Integer = GC_I_THUMBNAIL_HEIGHT
            Using objDB As New SQLiteConnection("Data Source=TABLOOK.DB")
                objDB.Open()
                Using objCmd = objDB.CreateCommand()
                    Dim sbSql As New StringBuilder()
                    sbSql.Append("SELECT")
                    sbSql.Append(" IMAGE_PATH")
                    sbSql.Append(" FROM TB_IMAGES")
                    sbSql.Append(" WHERE")

                    sbSql.Append(" IMAGE_NAME LIKE @DATE_PREFIX")

                    sbSql.Append(" AND")

                    ' Mirror of the forward query: "<" selects earlier times, and DESC makes the
                    ' LIMIT keep the 30 rows closest to the current first image.
                    sbSql.Append(" SUBSTRING(IMAGE_NAME, 9, 8) < @TIME")

                    '降順
                    sbSql.Append(" ORDER BY IMAGE_NAME DESC")
                    sbSql.Append(" LIMIT '" & GC_I_MAX_DISPLAY_NUM & "'")

                    objCmd.CommandText = sbSql.ToString()
                    objCmd.Parameters.AddWithValue("@DATE_PREFIX", strTimeStamp.Substring(0, 8) & "%")
                    objCmd.Parameters.AddWithValue("@TIME", strTimeStamp.Substring(8, 8))
                    Dim r As SQLiteDataReader = objCmd.ExecuteReader()
                    While r.Read()
                        lstFilesPath.Add(r(0).ToString())
                    End While
                    r.Close()
                End Using
                objDB.Close()
            End Using

            ' If nothing is earlier, the current page is kept.
            If lstFilesPath.Count = 0 Then
                MessageBox.Show("この日付で、これより前の記録画像はありません。",
                                Me.Text,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                Exit Sub
            End If

            '1-3.読み込み件数が最大表示数に満たない場合
            If lstFilesPath.Count < GC_I_MAX_DISPLAY_NUM Then
                '読込数が最大表示数に満たない場合は、その日付の先頭から最大表示数分の画像を表示する

                '画像をリストを全クリア
                Me.lvList.Items.Clear()
                Me.ImageList1.Images.Clear()
                ' The rows from the descending query are discarded and replaced by the second
                ' query's results.
                lstFilesPath.Clear()

                'その日付の画像を昇順に最大表示数分読み込む
                Using objDB2 As New SQLiteConnection("Data Source=TABLOOK.DB")
                    objDB2.Open()
                    Using objCmd2 = objDB2.CreateCommand()
                        Dim sbSql As New StringBuilder()
                        sbSql.Append("SELECT")
                        sbSql.Append(" IMAGE_PATH")
                        sbSql.Append(" FROM TB_IMAGES")
                        sbSql.Append(" WHERE")

                        ' There is no time condition here, so this returns the start of the day
                        ' regardless of the current page.
                        sbSql.Append(" IMAGE_NAME LIKE @DATE_PREFIX")

                        '昇順
                        sbSql.Append(" ORDER BY IMAGE_NAME")
                        sbSql.Append(" LIMIT '" & GC_I_MAX_DISPLAY_NUM & "'")

                        objCmd2.CommandText = sbSql.ToString()
                        objCmd2.Parameters.AddWithValue("@DATE_PREFIX", strTimeStamp.Substring(0, 8) & "%")
                        Dim r As SQLiteDataReader = objCmd2.ExecuteReader()
                        While r.Read()
                            lstFilesPath.Add(r(0).ToString())
                        End While
                        r.Close()
                    End Using
                    objDB2.Close()
                End Using
            Else
                '読み込み件数が最大表示数に満たない場合を除き、
                '画像をリストを全クリア
                Me.lvList.Items.Clear()
                ' A full page of 30 earlier rows arrives newest first; reversing it restores
                ' ascending display order, so the rows match the forward direction.
                Me.ImageList1.Images.Clear()
                'ﾘｽﾄは降順にｿｰﾄされており、後続のｲﾒｰｼﾞ表示のためにはｿｰﾄ順を降順から昇順に変える必要がある
                lstFilesPath.Reverse()
            End If

            'lstFilesPathのファイルパスの画像を読み込んで表示
            For iRowCnt As Integer = 0 To lstFilesPath.Count - 1
                '画像を読込
                Dim img As Image = Bitmap.FromFile(lstFilesPath(iRowCnt))
                ' After either branch, lstFilesPath holds the page in ascending order, and this
                ' loop builds it exactly as btnRight_Click does.
                Dim imgTmp As Image = FncCreateThumbnail(img, iImgWidth, iImgHeight)
                img.Dispose()
                Me.ImageList1.Images.Add(imgTmp)
                '画面に表示
                Dim strTime As String = Path.GetFileName(lstFilesPath(iRowCnt)).Substring(8, 6).Insert(2, ":").Insert(5, ":")
                Me.lvList.Items.Add(strTime, iRowCnt)
                Me.lvList.Items(iRowCnt).Tag = lstFilesPath(iRowCnt)
            Next

        Catch ex As Exception
            MessageBox.Show("記録画像の取得に失敗しました。" & Environment.NewLine,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '　処理名：戻るボタンクリック処理                            【イベント(ボタン)】
    '　機能：戻るボタンクリック時の処理を行う
    '　制御：1.画面を閉じる
    '　備考：なし
    '-------------------------------------------------------------------------------------------------------
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' USBメモリが接続されていることを確認する関数
    ''' </summary>
    ''' <returns></returns>
    Private Function FncCheckConnectUSB() As Boolean
        ' Reports whether any removable drive holds an exported image folder. It checks two folder
        ' layouts in turn and returns True on the first match. Any other outcome, including an
        ' exception from WMI or the file system, reaches the catch block, which shows the connect
        ' message and returns False.
        Try
            Dim dtmFolder As Date = Now
            ' Win32_LogicalDisk DriveType 2 selects removable disks; the query runs once for each
            ' layout pass.
            Dim strQuery As String = "SELECT * FROM Win32_LogicalDisk where DriveType='2'"
            Dim blUsbConnected As Boolean = False

            'ドライブからタブルックの出力フォルダがあるか確認
            'あればコネクトフラグをＯＮにする
            For Each removable As Management.ManagementObject In New Management.ManagementObjectSearcher("root\CIMV2", strQuery).Get
                ' DeviceID is a drive name such as "E:", which gives "E:/Android/data/...".
                Dim outputFolder As String = removable.GetPropertyValue("DeviceID").ToString() & "/Android/data/com.MoveRecImgOut/img_out"
                If IO.Directory.Exists(outputFolder) = True Then
                    ' AllDirectories searches every depth below the output folder. The wildcard is
                    ' only a first filter; the regex and the date parse below decide the match.
                    Dim timeFolders As IEnumerable(Of String) = Directory.EnumerateDirectories(outputFolder, "20????????", SearchOption.AllDirectories)
                    Dim timeCount As Integer = timeFolders.Count
                    ' A drive that has the folder but no matching subfolders is skipped, and the
                    ' remaining drives are still checked.
                    If timeCount = 0 Then Continue For
                    Dim strfolder As String
                    For iRowCnt As Integer = 0 To timeCount - 1
                        strfolder = Path.GetFileName(timeFolders(iRowCnt))
                        '名前確認
                        If (System.Text.RegularExpressions.Regex.IsMatch(strfolder, "[0-9]{10}$")) Then
                            'フォルダ検索
                            strfolder = strfolder.Substring(0, 4) & "/" & strfolder.Substring(4, 2) & "/" & strfolder.Substring(6, 2) & " " & strfolder.Substring(8, 2) & ":00:00"
                            ' A 10-digit name is treated as year, month, day and hour. For
                            ' example, "YYYYMMDDHH" is rebuilt as "YYYY/MM/DD HH:00:00" and has to
                            ' parse as a date to count.
                            If Date.TryParse(strfolder, dtmFolder) = True Then
                                '時間更新フォルダあり
                                blUsbConnected = True
                                ' The first valid hour folder on any drive is enough; the other
                                ' drives are not examined.
                                Return True
                            End If
                        End If
                    Next
                End If
            Next

            '旧記録アプリの場合
            If blUsbConnected = False Then
                For Each removable As Management.ManagementObject In New Management.ManagementObjectSearcher("root\CIMV2", strQuery).Get
                    Dim outputFolder As String = removable.GetPropertyValue("DeviceID").ToString() & "/Android/data/com.movementrecorder/img"
                    If IO.Directory.Exists(outputFolder) = True Then
                        ' The second layout is checked only when the first found nothing. Here a
                        ' date folder qualifies only when it also has a subfolder whose name ends
                        ' in two digits.
                        Dim timeFolders As IEnumerable(Of String) = Directory.EnumerateDirectories(outputFolder, "20??????", SearchOption.AllDirectories)
                        Dim timeCount As Integer = timeFolders.Count
                        Dim strfolder As String

                        If timeCount = 0 Then Continue For
                        For iRowCnt As Integer = 0 To timeCount - 1
                            strfolder = Path.GetFileName(timeFolders(iRowCnt))
                            '名前確認
                            If (System.Text.RegularExpressions.Regex.IsMatch(strfolder, "[0-9]{8}$")) Then
                                'フォルダ検索
                                strfolder = strfolder.Substring(0, 4) & "/" & strfolder.Substring(4, 2) & "/" & strfolder.Substring(6)
                                ' An 8-digit name is rebuilt as "YYYY/MM/DD" and must parse as a
                                ' date before its subfolders are searched.
                                If Date.TryParse(strfolder, dtmFolder) = True Then
                                    '日付フォルダ直下の記録フォルダを検索
                                    Dim pictureFolders As IEnumerable(Of String) = Directory.EnumerateDirectories(timeFolders(iRowCnt), "??", SearchOption.AllDirectories)
                                    Dim pictureCount As Integer = pictureFolders.Count
                                    Dim strpicture As String
                                    For iRowCnt2 As Integer = 0 To pictureCount - 1
                                        strpicture = Path.GetFileName(pictureFolders(iRowCnt2))
                                        If (System.Text.RegularExpressions.Regex.IsMatch(strpicture, "[0-9]{2}$")) Then
                                            blUsbConnected = True
                                            Return True
                                        End If
                                    Next

                                End If
                            End If
                        Next
                    End If
                Next
            End If

            '処理終了
            If blUsbConnected = False Then
                ' Throwing sends the no-drive case through the same catch block as real errors, so
                ' both show one message and return False.
                Throw New Exception
            End If

        Catch ex As Exception
            MessageBox.Show("タブルックから画像を出力したUSBメモリを接続して下さい。" & Environment.NewLine,
                            Me.Text,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' ListViewの全てのアイテムの間隔を設定する関数
    ''' </summary>
    ''' <param name="lst">ListView</param>
    ''' <param name="x">アイテム間の横方向サイズ</param>
    ''' <param name="y">アイテム間の縦方向サイズ</param>
    Private Shared Sub SetListViewSpacing(ByVal lst As ListView, ByVal x As Integer, ByVal y As Integer)
        ' lParam packs x into the high 16 bits and y into the low 16 bits. The values passed from
        ' Form_Load give 180 * 65536 + 211 = 11796691.
        SendMessage(lst.Handle, LVM_SETICONSPACING, 0, x * &H10000 + y)
    End Sub

    ''' <summary>
    ''' Imageからサムネイルを生成する関数
    ''' 画像のリサイズ
    ''' </summary>
    ''' <param name="image">画像データ</param>
    ''' <param name="iWidth">幅</param>
    ''' <param name="iHeight">高さ</param>
    ''' <returns>サムネイル</returns>
    Public Function FncCreateThumbnail(ByVal image As Image, ByVal iWidth As Integer, ByVal iHeight As Integer) As Image
        'まず、縮小画像の描画先となるImageとGraphicsを作成する
        Dim canvas As New Bitmap(iWidth, iHeight)
        ' The caller owns the returned bitmap and must dispose it; the Graphics object is disposed
        ' before returning.
        Dim g As Graphics = Graphics.FromImage(canvas)

        'canvasを白で塗りつぶす
        g.FillRectangle(Brushes.White, 0, 0, iWidth, iHeight)

        '上下左右の余白を考慮し、縮小後の画像の幅と高さを決定する
        Dim scaleW As Double = iWidth / image.Width
        Dim scaleH As Double = iHeight / image.Height
        ' The smaller ratio makes the whole image fit the box while keeping its aspect ratio. A
        ' 640x480 source gets 188/640 = 141/480 = 0.29375 and fills the 188x141 box exactly.
        Dim scale As Double = Math.Min(scaleW, scaleH)
        Dim w As Integer = CType(image.Width * scale, Integer)
        ' CType rounds to the nearest integer. A 480x640 source uses scale 141/640 = 0.2203125, so
        ' w = 105.75, which rounds to 106, and h = 141.
        Dim h As Integer = CType(image.Height * scale, Integer)

        'canvasに縮小画像を描画する
        g.DrawImage(image, (iWidth - w) \ 2, (iHeight - h) \ 2, w, h)
        g.Dispose()

        Return canvas
    End Function

End Class
