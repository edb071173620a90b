Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of frmMain on folders that the test makes. FolderPath.txt is written for each test
''' and put back as it was afterwards.
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Every test shares this one data folder and list file under the common application data
    ''' folder, so test parallelization is turned off for the assembly and each test restores the
    ''' file in Dispose.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "サーバ内のフォルダの容量を監視")
    Private Shared ReadOnly ListFile As String = Path.Combine(DataFolder, "FolderPath.txt")
    ''' <summary>
    ''' Holds the list file's bytes from before the test, or Nothing when no file existed, in which
    ''' case Dispose deletes the file instead of rewriting it.
    ''' </summary>
    Private ReadOnly saved As Byte()
    ''' <summary>
    ''' A fresh GUID-named temp folder for each test instance, so the folders built here never
    ''' collide with earlier runs.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "sfs-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly parentA As String = Path.Combine(root, "A")
    Private ReadOnly parentB As String = Path.Combine(root, "B")
    ''' <summary>
    ''' Never created, so the form meets a listed path that does not exist.
    ''' </summary>
    Private ReadOnly missing As String = Path.Combine(root, "missing")
    Private frm As frmMain

    Public Sub New()
        If File.Exists(ListFile) Then saved = File.ReadAllBytes(ListFile)
        Directory.CreateDirectory(parentA)
        ' 5,000,000 zero bytes, which the size tests expect to see as 5.00 against a limit of 50,
        ' giving 10.00 percent.
        File.WriteAllBytes(Path.Combine(parentA, "big.bin"), New Byte(4999999) {})
        Directory.CreateDirectory(Path.Combine(parentB, "sub", "deeper"))
        ' 1,000,000 bytes inside parentB\sub while deeper stays empty, so parentB and sub both
        ' expect 1.00 and 10.00 percent against a limit of 10.
        File.WriteAllBytes(Path.Combine(parentB, "sub", "small.bin"), New Byte(999999) {})
        ' Each list line is a folder path, a tab, then its limit, the format the add, update and
        ' delete tests check against.
        WriteList(parentA & vbTab & "50", parentB & vbTab & "10")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing Then frm.Dispose()
        If saved Is Nothing Then File.Delete(ListFile) Else File.WriteAllBytes(ListFile, saved)
        Directory.Delete(root, True)
    End Sub

    Private Shared Sub WriteList(ParamArray lines As String())
        Directory.CreateDirectory(DataFolder)
        ' Written and read with code page 932 so that the file's bytes match on both sides.
        File.WriteAllLines(ListFile, lines, Encoding.GetEncoding(932))
    End Sub

    Private Shared Function ReadList() As String()
        Return File.ReadAllLines(ListFile, Encoding.GetEncoding(932))
    End Function

    Private Function Open() As frmMain
        frm = New frmMain()
        frm.Show()
        Return frm
    End Function

    Private Function Find(Of T As Control)(name As String) As T
        ' Searches nested controls as well and takes the first match; a missing name throws rather
        ' than returning Nothing.
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Function Part(Of T)(name As String) As T
        ' Reads a non-public instance property of the form by name, to reach components that are
        ' not in the Controls tree, such as the folder dialog and the refresh timer.
        Return CType(GetType(frmMain).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), T)
    End Function

    Private ReadOnly Property Grid As DataGridView
        Get
            Return Find(Of DataGridView)("dgvFolderList")
        End Get
    End Property

    ''' <summary>Each row as "folder|size|limit|percent", with the grid's formatting.</summary>
    Private Function Rows() As String()
        ' Cell 0 is skipped, and FormattedValue turns empty cells into "" and sizes into text such
        ' as "5.00", so an unmeasured row reads "path||50|".
        Return Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", Enumerable.Range(1, 4).Select(Function(i) r.Cells(i).FormattedValue))).ToArray()
    End Function

    Private Sub Fill(pathText As String, sizeText As String)
        Find(Of TextBox)("txtPath").Text = pathText
        Find(Of TextBox)("txtSize").Text = sizeText
    End Sub

    Private Sub Choose(row As Integer)
        ' Setting the current cell makes that row the selection that the update and delete buttons
        ' act on.
        Grid.CurrentCell = Grid.Rows(row).Cells(1)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer answers each dialog it opens: a message box is closed and its
    ''' text kept, any other dialog is accepted. Returns the texts.
    ''' </summary>
    Private Shared Function Answering(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' The modal forms are copied to a list first, because closing one changes
                    ' Application.OpenForms while it is being enumerated.
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                        ' A form that has this private field is treated as a message box and its
                        ' text is recorded; any other modal form is answered through its
                        ' AcceptButton.
                        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        If text IsNot Nothing Then
                            texts.Add(CStr(text.GetValue(dialog)))
                            dialog.Close()
                        Else
                            CType(dialog.AcceptButton, Button).PerformClick()
                        End If
                    Next
                End Sub
            timer.Start()
            ' The action runs on this thread, so ticks arrive only while a message loop pumps,
            ' such as the one a modal dialog opens, and each dialog is answered within about 100
            ' ms.
            action()
        End Using
        Return texts
    End Function

    <Fact>
    Public Sub StartMakesTheDataFolderAndListsTheFoldersWithTheirLimits()
        File.Delete(ListFile)
        ' Removing the folder non-recursively means the start-up has to create it again for the
        ' next assert to pass.
        Directory.Delete(DataFolder)
        Open().Close()
        Assert.True(Directory.Exists(DataFolder))

        WriteList(parentA & vbTab & "50", parentB & vbTab & "10")
        Dim shown As String() = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' The tick closes the main form once it is shown, which ends the message loop
                    ' run by the entry point so that Invoke returns.
                    For Each main As frmMain In Application.OpenForms.OfType(Of frmMain)().ToList()
                        frm = main
                        shown = Rows()
                        main.Close()
                    Next
                End Sub
            timer.Start()
            ' Runs the whole application from its entry point with no arguments, so start-up
            ' follows the real path rather than a direct New.
            GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        End Using
        ' At start-up only the paths and limits are filled; the size and percent columns stay
        ' empty until a refresh.
        Assert.Equal({parentA & "||50|", parentB & "||10|"}, shown)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFolderInThePathBox()
        Open()
        Part(Of FolderBrowserDialog)("FolderDlg").SelectedPath = parentB
        Answering(Sub() Find(Of Button)("btnReference").PerformClick())
        Assert.Equal(parentB, Find(Of TextBox)("txtPath").Text)
    End Sub

    <Fact>
    Public Sub AddAppendsTheLineAndReloadsTheList()
        Open()
        Fill(missing, "5")
        Find(Of Button)("btnAdd").PerformClick()
        ' The new line is appended after the existing two even though the folder does not exist.
        Assert.Equal({parentA & vbTab & "50", parentB & vbTab & "10", missing & vbTab & "5"}, ReadList())
        Assert.Equal(missing & "||5|", Rows()(2))
        Assert.Equal("", Find(Of TextBox)("txtPath").Text)
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyPathAnEmptyLimitAndALimitThatIsNoNumber()
        Open()
        Dim texts As New List(Of String)
        ' Three bad inputs, each expected to give its own message in this order without touching
        ' the file.
        For Each input As String() In {New String() {"", "5"}, New String() {missing, ""}, New String() {missing, "abc"}}
            Fill(input(0), input(1))
            texts.AddRange(Answering(Sub() Find(Of Button)("btnAdd").PerformClick()))
        Next
        Assert.Equal({"Pathが入力されていません。", "制限容量が入力されていません。", "制限容量が数字では、ありません。"}, texts)
        Assert.Equal(2, ReadList().Length)
    End Sub

    <Fact>
    Public Sub UpdateRewritesTheSelectedParentsLineAndKeepsTheOthers()
        ' The blank middle line is hidden in the grid but kept in the file, so grid row 1 maps to
        ' the third file line.
        WriteList(parentA & vbTab & "50", "", parentB & vbTab & "10")
        Open()
        Choose(1)
        Fill(missing, "20")
        Find(Of Button)("btnUpDate").PerformClick()
        Assert.Equal({parentA & vbTab & "50", "", missing & vbTab & "20"}, ReadList())
        Assert.Equal(missing & "||20|", Rows()(1))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedParentsLineAndKeepsTheOthers()
        WriteList(parentA & vbTab & "50", "", parentB & vbTab & "10")
        Open()
        Choose(0)
        Find(Of Button)("BtnDelete").PerformClick()
        Assert.Equal({"", parentB & vbTab & "10"}, ReadList())
        Assert.Equal({parentB & "||10|"}, Rows())
    End Sub

    <Fact>
    Public Sub ASubfolderRowOrNoRowIsNeitherUpdatedNorDeleted()
        Open()
        ' Checking the box adds the subfolder rows after the parents, so row 2 is parentB\sub, and
        ' -1 below means that no cell is current.
        Find(Of CheckBox)("chkSubFolder").Checked = True
        Dim texts As New List(Of String)
        For Each button As String In {"btnUpDate", "BtnDelete"}
            For Each row As Integer In {2, -1}
                If row < 0 Then Grid.CurrentCell = Nothing Else Choose(row)
                Fill(missing, "20")
                texts.AddRange(Answering(Sub() Find(Of Button)(button).PerformClick()))
            Next
        Next
        ' Two buttons times two cases give four refusals with the same message, and the file keeps
        ' its two lines.
        Assert.Equal(Enumerable.Repeat("サブフォルダは、更新できません。リストから親フォルダーを選択してください。", 4), texts)
        Assert.Equal({parentA & vbTab & "50", parentB & vbTab & "10"}, ReadList())
    End Sub

    <Fact>
    Public Sub ShowSizesGivesMegabytesAndPercentAndOneMessageForAFolderThatCantBeRead()
        ' The unreadable folder sits between two good ones, so the test shows that the rows after
        ' it are still measured.
        WriteList(parentA & vbTab & "50", missing & vbTab & "5", parentB & vbTab & "10")
        Open()
        Dim texts As List(Of String) = Answering(Sub() Find(Of Button)("BtnRefresh").PerformClick())
        Assert.Equal({parentA & "|5.00|50|10.00", missing & "|||", parentB & "|1.00|10|10.00"}, Rows())
        Assert.Equal({"エラーが発生した為、全てのフォルダーを表示する事ができませんでした。"}, texts)
    End Sub

    <Fact>
    Public Sub SubfolderBoxListsEverySubfolderWithItsParentsLimit()
        Open()
        Find(Of CheckBox)("chkSubFolder").Checked = True
        Dim subFolder As String = Path.Combine(parentB, "sub")
        ' Subfolders are listed depth-first under their parent and take the parent's limit of 10.
        Assert.Equal({parentA & "||50|", parentB & "||10|", subFolder & "||10|", Path.Combine(subFolder, "deeper") & "||10|"}, Rows())
        Find(Of Button)("BtnRefresh").PerformClick()
        Assert.Equal(subFolder & "|1.00|10|10.00", Rows()(2))
    End Sub

    <Fact>
    Public Sub TimerRefreshesWithSizesEveryMinute()
        Open()
        Dim timer As Timer = Part(Of Timer)("timRefresh")
        Assert.True(timer.Enabled)
        Assert.Equal(60000, timer.Interval)
        ' Calls the timer's protected OnTick, which raises Tick at once instead of waiting the
        ' 60,000 ms interval.
        GetType(Timer).GetMethod("OnTick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(timer, {EventArgs.Empty})
        Assert.Equal(parentA & "|5.00|50|10.00", Rows()(0))
    End Sub

    <Fact>
    Public Sub FolderColumnFollowsTheWindowsWidth()
        Open()
        frm.Width = 800
        ' 800 - 90 - 110 - 80 - 30 gives 490: the folder column takes the width left over from
        ' those fixed amounts.
        Assert.Equal(800 - 90 - 110 - 80 - 30, Grid.Columns("colFolder").Width)
        frm.Width = 200
        ' At 200 the same sum would be negative (200 - 310 = -110), so the column is expected to
        ' stay at its MinimumWidth.
        Assert.Equal(Grid.Columns("colFolder").MinimumWidth, Grid.Columns("colFolder").Width)
    End Sub

    <Fact>
    Public Sub MinusAndPlusHideAndShowTheLowerPanel()
        Open()
        Dim toggle As Button = Find(Of Button)("btnSizeHtml")
        toggle.PerformClick()
        Assert.False(Find(Of Panel)("pnlHtmlPage").Visible)
        ' The button shows a full-width plus while the panel is hidden and a full-width minus
        ' while it is shown.
        Assert.Equal("＋", toggle.Text)
        toggle.PerformClick()
        Assert.True(Find(Of Panel)("pnlHtmlPage").Visible)
        Assert.Equal("－", toggle.Text)
    End Sub
End Class
