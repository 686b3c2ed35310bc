''' <summary>
''' What the form tests share: a temporary stick named in FINDPC_REMOVABLE_DRIVES, the folder of
''' FIND_PC.exe as working folder (TABLOOK.DB is made there), the ja-JP culture, and two timers on
''' the test thread: one closes every message box, keeping its text; the other hands an opened
''' FrmDetail to OnDetail, which must close it, and notes a FrmDetail left open.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Const NEW_LAYOUT As String = "Android/data/com.MoveRecImgOut/img_out/"
    Protected Const OLD_LAYOUT As String = "Android/data/com.movementrecorder/img/"

    Protected ReadOnly Stick As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly Messages As New List(Of String)
    Protected OnDetail As Action(Of Form)
    Protected Main As FrmMain
    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private WithEvents mDetailTimer As New Timer With {.Interval = 50}

    Protected Sub New()
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(FrmMain).Assembly.Location)
        Environment.SetEnvironmentVariable("FINDPC_REMOVABLE_DRIVES", Stick)
    End Sub

    ''' <summary>Writes a small JPEG for each name into the folder under the stick.</summary>
    Protected Sub AddImages(strFolder As String, ParamArray names() As String)
        Dim strDir As String = Path.Combine(Stick, strFolder)
        Directory.CreateDirectory(strDir)
        For Each strName As String In names
            Using bmp As New Bitmap(8, 6)
                bmp.Save(Path.Combine(strDir, strName & ".jpeg"), Imaging.ImageFormat.Jpeg)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Fills the stick with 45 minutes of 2021/11/24, 09:00 to 09:44, a second image at second 30
    ''' in every tenth minute, and one image of the next day.
    ''' </summary>
    Protected Sub AddDay()
        For iMinute As Integer = 0 To 44
            Dim strName As String = "2021112409" & iMinute.ToString("00")
            AddImages(NEW_LAYOUT & "2021112409", strName & "0000")
            If iMinute Mod 10 = 0 Then AddImages(NEW_LAYOUT & "2021112409", strName & "3000")
        Next
        AddImages(NEW_LAYOUT & "2021112510", "2021112510000000")
    End Sub

    ''' <summary>Starts FrmMain and searches 2021/11/24 from 09:iMinute on.</summary>
    Protected Sub Search(iMinute As Integer)
        ShowMain()
        Find(Of DateTimePicker)(Main, "dtpTime").Value = New Date(2021, 11, 24, 9, iMinute, 0)
        Click(Main, "btnSeach")
    End Sub

    Protected Sub ShowMain()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
        mTimer.Start()
        mDetailTimer.Start()
        Main = New FrmMain
        Main.Show()
    End Sub

    Protected Shared Function Find(Of T As Control)(frm As Form, strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    Protected Shared Sub Click(frm As Form, strName As String)
        Find(Of Button)(frm, strName).PerformClick()
    End Sub

    ''' <summary>The captions of the form's thumbnails, in order.</summary>
    Protected Shared Function Captions(frm As Form) As String()
        Return Find(Of ListView)(frm, "lvList").Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    ''' <summary>Selects the thumbnail and double-clicks it, as a person would.</summary>
    Protected Shared Sub DoubleClick(frm As Form, iIndex As Integer)
        Dim lvList As ListView = Find(Of ListView)(frm, "lvList")
        lvList.Items(iIndex).Selected = True
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lvList, {EventArgs.Empty})
    End Sub

    Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim fldText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If fldText IsNot Nothing Then
                Messages.Add(fldText.GetValue(frm).ToString())
                frm.Close()
            End If
        Next
    End Sub

    Private Sub mDetailTimer_Tick(sender As Object, e As EventArgs) Handles mDetailTimer.Tick
        For Each frm As FrmDetail In Application.OpenForms.OfType(Of FrmDetail).ToList()
            Dim actDetail As Action(Of Form) = OnDetail
            OnDetail = Nothing
            Try
                If actDetail Is Nothing Then Throw New Exception("FrmDetail left open")
                actDetail(frm)
            Catch ex As Exception
                Messages.Add(ex.Message)
                frm.Close()
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Main.Close()
        mTimer.Dispose()
        mDetailTimer.Dispose()
        If Directory.Exists(Stick) Then Directory.Delete(Stick, True)
    End Sub

End Class
