''' <summary>
''' Keeps a list of folders, each with a size limit, in a tab-separated Shift_JIS text file under
''' the common application data folder, and shows them in a grid. Add, Edit and Delete each check
''' the text boxes through CheckInputText, append to or rewrite the file, reset the inputs with
''' initCtl, then reload the grid by calling SetdgvFolderList in File mode, which only reads the
''' file. The refresh button and the timer call it in FileSize mode instead, which measures each
''' folder recursively with GetDirectorySize and fills the size and percent-of-limit columns. Parent
''' rows carry True in column 0 and are coloured. Subfolder rows are added only while the subfolder
''' box is checked, carry False, and are refused for editing.
''' </summary>
Public Class frmMain
    ' ファイルを管理する際に使う定数
    Dim FOLDER_PATH As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\サーバ内のフォルダの容量を監視"
    ''' <summary>
    ''' Each line of this file is one folder path, a tab, and its size limit as typed. Every read
    ''' and write below uses code page 932 (Shift_JIS), so the encoding must stay the same across
    ''' them.
    ''' </summary>
    Dim FOLDER_PATH_FILE As String = FOLDER_PATH & "\FolderPath.txt"

    ''' <summary>
    ''' Passed to SetdgvFolderList as an Integer. File (0) lists the stored entries without touching
    ''' the folders, and FileSize (1) measures each folder on disk.
    ''' </summary>
    Public Enum DISP_MODE             '表示方法モードの指定
        File
        FileSize
    End Enum
    '0=Add 1=Edt 2=DEl
    Public Enum UPDATE_MODE           '更新モード指定
        ''' <summary>
        ''' Passed to CheckInputText to choose the checks: Edit and Delete need a parent row
        ''' selected, and Add and Edit need valid text box values.
        ''' </summary>
        Add
        Edit
        Delete
    End Enum

    '-----------------------------------------------------------------------------------------------
    '   フォーム読み込み時に初期設定を行う
    '
    '-----------------------------------------------------------------------------------------------
    Private Sub frmMain_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load
        'フォルダパスファイルが存在していなければ作成
        If Not (System.IO.File.Exists(FOLDER_PATH)) Then
            ' CreateDirectory returns without error when the folder already exists, so the folder
            ' is in place before any read or write of the list file.
            System.IO.Directory.CreateDirectory(FOLDER_PATH)
        End If
        ' If the subfolder box was checked, unchecking it here raises CheckedChanged, which also
        ' reloads the grid in File mode before the call below.
        initCtl() '各制御の初期化
        Try
            'データグリッドに表示
            SetdgvFolderList(DISP_MODE.File)
        Catch ex As Exception
            MessageBox.Show("エラーが発生した為、全てのフォルダを表示できませんでした。")
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '   データグリッドでリサイズ時にフォルダの列の幅も変化するようにする
    '
    '------------------------------------------------------------------------------------
    Private Sub dgvFolderList_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvFolderList.Resize
        ' Column 1 takes the form width left after columns 2 to 4 and a 30-pixel margin, but never
        ' less than its MinimumWidth. With an 800-wide form and three 100-wide columns it becomes
        ' 800 - 300 - 30 = 470.
        dgvFolderList.Columns(1).Width = Math.Max(dgvFolderList.Columns(1).MinimumWidth, Me.Width - dgvFolderList.Columns(2).Width - dgvFolderList.Columns(3).Width - dgvFolderList.Columns(4).Width - 30)
    End Sub
    '------------------------------------------------------------
    '   データグリッドも含めた各制御の初期化
    '
    '------------------------------------------------------------
    Private Sub initCtl()
        '2枚の上に乗せている為、Frameの大きさで設定　文字列1列のフォルダパスの横幅
        dgvFolderList.Columns(1).Width = Math.Max(dgvFolderList.Columns(1).MinimumWidth, Me.Width - dgvFolderList.Columns(2).Width - dgvFolderList.Columns(3).Width - dgvFolderList.Columns(4).Width - 30)

        ' initCtl also runs after each Add, Edit and Delete, so every saved change returns the
        ' grid to parent rows only, with empty text boxes.
        chkSubFolder.Checked = False '親フォルダしか見ない状態にする
        txtPath.Text = ""    'パスをクリア
        txtSize.Text = ""    'サイズをクリア
    End Sub
    '------------------------------------------------------------
    ' フォルダのバイト数をシステムから取得
    '
    '------------------------------------------------------------
    Public Shared Function GetDirectorySize(ByVal dirInfo As System.IO.DirectoryInfo) As Long
        ' Sums the file lengths in this folder, then adds the result of calling itself on each
        ' subfolder, so the total covers the whole tree. A folder with files of 100 and 200 bytes
        ' and one subfolder holding 50 bytes returns 350. An exception from GetFiles or
        ' GetDirectories, such as a denied folder, is not caught here and ends the whole
        ' measurement in the caller.
        Dim di As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo
        Dim fileSize As Long = 0
        'ファイルバイトサイズの合計を計算
        Dim files As System.IO.FileInfo() = dirInfo.GetFiles()
        For Each fi In files
            fileSize += fi.Length
        Next fi
        'サブフォルダのバイトサイズを計算
        Dim dirs As System.IO.DirectoryInfo() = dirInfo.GetDirectories()
        For Each di In dirs
            fileSize += GetDirectorySize(di)
        Next di
        Return fileSize
    End Function

    '----------------------------------------------------------------------------------------
    '   データグリッドに表示する共通処理
    '（表示モード＝1の場合はフォルダの容量を計算して表示）（表示モード＝0の場合は登録した結果をフォルダパスファイルから読んで表示する）
    '----------------------------------------------------------------------------------------
    Public Sub SetdgvFolderList(ByVal mode As Integer)
        ' The grid is rebuilt from scratch on each call, and it stays empty when the list file
        ' does not exist.
        dgvFolderList.Rows.Clear()
        '上記の定数を使って読み込むファイルを指定
        'フォルダパスファイル内容を読み込み
        'フォルダパスファイルが存在しない場合は、終了
        If Not (System.IO.File.Exists(FOLDER_PATH_FILE)) Then
            Exit Sub
        End If
        'データグリッドにデータを登録
        Dim sr As New System.IO.StreamReader(FOLDER_PATH_FILE, _
               System.Text.Encoding.GetEncoding(932))     'Shift_JIS
        'データグリッドにデータを登録
        Dim chkError As Boolean = False
        ' Peek returns -1 at the end of the stream, so the loop reads one line per pass until the
        ' file is used up.
        While sr.Peek() > -1
            Dim strArray(2) As String
            Dim strFolderName As String = sr.ReadLine
            'フォルダパスファイルの内容を分割
            strArray = strFolderName.Split(vbTab)
            ' A blank line splits into a single empty element and is skipped without adding a row.
            If strArray(0) = "" Then
                Continue While
            End If
            Dim di As IO.DirectoryInfo
            Dim bytFolderSize As Double
            Try
                Select Case mode
                    'ファイル名を表示モードの場合
                    Case DISP_MODE.File
                        ' A limit outside 0 to ULong's maximum (decimals are rounded), or a line with no tab,
                        ' throws here. The row is then shown with blank columns.
                        dgvFolderList.Rows.Add(True, strArray(0), "", CType(strArray(1), ULong), "")
                    Case DISP_MODE.FileSize
                        'フォルダサイズファイルを読み込む
                        di = New IO.DirectoryInfo(strArray(0))
                        'フォルダのサイズ
                        bytFolderSize = GetDirectorySize(di)

                        ' Bytes become decimal megabytes by dividing by 1000 twice, so
                        ' 2,500,000,000 bytes gives 2500.
                        bytFolderSize = bytFolderSize / 1000 / 1000   'バイトをM bite
                        ' The last column is size over the stored limit times 100, so a size of
                        ' 2500 with a limit of 5000 shows 50. Dividing this Double by a zero limit
                        ' gives Infinity or NaN rather than an exception.
                        dgvFolderList.Rows.Add(True, strArray(0), bytFolderSize, CType(strArray(1), ULong), bytFolderSize / CType(strArray(1), ULong) * 100)
                End Select

            Catch ex As Exception

                ' A failure in conversion or measuring still adds the parent row with only its
                ' path, so every file entry stays visible. The message is held back until all
                ' lines are read.
                dgvFolderList.Rows.Add(True, strArray(0), "", "", "")
                chkError = True
                Continue While
            Finally
                '親フォルダの行に色を付ける
                For i As Integer = 0 To dgvFolderList.Columns.Count - 1
                    ' Finally runs even after the Catch's Continue While, so the last added row,
                    ' whether the parent or its error row, is coloured. Subfolder rows added later
                    ' keep the default colour.
                    dgvFolderList.Item(i, dgvFolderList.Rows.Count() - 1).Style.BackColor = Color.YellowGreen
                    dgvFolderList.Item(i, dgvFolderList.Rows.Count() - 1).Style.SelectionBackColor = Color.YellowGreen
                Next
            End Try

            ' Subfolder rows follow their parent directly and repeat the parent's limit, so their
            ' percent is measured against that limit.
            If chkSubFolder.Checked = True Then
                'サブフォルダ表示を行う場合
                Try
                    'サブフォルダの一覧を取得し表示を行う
                    Dim dirs As String() = System.IO.Directory.GetDirectories(strArray(0), "*", System.IO.SearchOption.AllDirectories)
                    For i As Integer = 0 To dirs.Length - 1
                        If mode = DISP_MODE.File Then
                            dgvFolderList.Rows.Add(False, dirs(i), "", CType(strArray(1), ULong), "")
                        ElseIf mode = DISP_MODE.FileSize Then   '容量を表示するなら、容量を調査する
                            'フォルダサイズファイルを読み込む
                            Dim childDi As IO.DirectoryInfo
                            childDi = New IO.DirectoryInfo(dirs(i))
                            'フォルダのサイズ
                            Dim childSize As Double = GetDirectorySize(childDi)                      '容量を調査

                            childSize = childSize / 1000 / 1000   'バイトをM bite
                            dgvFolderList.Rows.Add(False, dirs(i), childSize, CType(strArray(1), ULong), childSize / CType(strArray(1), ULong) * 100)
                        End If
                    Next
                Catch
                    '無視して進める　サブフォルダ表示は参考程度だから
                    chkError = True                    'エラーは記録だけ
                End Try
            End If
        End While
        sr.Close()
        'エラーが発生した場合はメッセージ表示を行う
        If chkError = True Then
            MessageBox.Show("エラーが発生した為、全てのフォルダーを表示する事ができませんでした。")
        End If
    End Sub

    '--------------------------------------------
    '   画像ボタンのクリック処理
    '　フォルダブラウザーを表示
    '--------------------------------------------
    Private Sub btnReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReference.Click
        btnReference.ActionClick(My.Resources.参照ボタンA, My.Resources.参照ボタンB)
        ' The chosen path only fills the text box; nothing is saved until Add or Edit runs.
        FolderDlg.ShowDialog()
        'テキストボックスにパスは設定
        txtPath.Text = FolderDlg.SelectedPath
    End Sub

    '--------------------------------------------------------------------------------------------------------
    '   追加ボタンが押された時の処理
    '   引数定数　UPDATE_MODE　更新モード指定　0=Add 1=Edit 2=DEL
    ' 　追加　＝新規パスを末尾に作成
    '---------------------------------------------------------------------------------------------------------
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        btnAdd.ActionClick(My.Resources.追加ボタンA, My.Resources.追加ボタンB)
        ' Add needs only the text box checks, not a selected row.
        Dim blSuccess As Boolean = CheckInputText(UPDATE_MODE.Add)
        If blSuccess = False Then
            Exit Sub
        End If
        'フォルダパスファイルに書き込み（append＝末尾に追記）
        Dim sw As New System.IO.StreamWriter(FOLDER_PATH_FILE, True, System.Text.Encoding.GetEncoding(932))    'Shift_JIS
        ' The file is opened in append mode, which creates it on first use. A path that is already
        ' listed is appended as another line rather than replacing the old one.
        sw.WriteLine(txtPath.Text & vbTab & txtSize.Text) 'フォルダパスと制限サイズ
        sw.Close()
        initCtl()   '各制御の初期化
        'データグリッドに表示
        SetdgvFolderList(DISP_MODE.File)
    End Sub

    '-------------------------------------------------------------------------------------
    '   入力チェック処理
    '   引数定数　UPDATE_MODE　更新モード指定　0=Add 1=Edit 2=DEl
    '   戻り　True=エラーなし　False=エラーあり
    '-------------------------------------------------------------------------------------
    Private Function CheckInputText(ByVal updateMode As Integer) As Boolean
        Dim bl As Boolean
        If updateMode = UPDATE_MODE.Edit Or updateMode = UPDATE_MODE.Delete Then
            ' The hidden column 0 is True only for parent rows. Subfolder rows, and no row at all,
            ' are refused so that only lines present in the file get rewritten.
            If dgvFolderList.CurrentCellAddress.Y >= 0 Then
                ' Value is an Object holding the stored Boolean and is converted to bl implicitly.
                bl = dgvFolderList.Item(0, dgvFolderList.CurrentCellAddress.Y).Value
            End If
            If bl = False Then
                'サブフォルダは、更新できないことを表示
                MessageBox.Show("サブフォルダは、更新できません。リストから親フォルダーを選択してください。")
                Return False
            End If
        End If
        ' Delete skips these checks and removes the selected row whatever the text boxes hold.
        If updateMode = UPDATE_MODE.Add Or updateMode = UPDATE_MODE.Edit Then
            '削除には必要ないチェック
            'テキストボックスの中を確認
            If txtPath.Text = "" Then
                MessageBox.Show("Pathが入力されていません。")
                Return False
            End If
            If txtSize.Text = "" Then
                MessageBox.Show("制限容量が入力されていません。")
                Return False
            End If
            '制限容量は数字であること
            If IsNumeric(txtSize.Text) = False Then
                MessageBox.Show("制限容量が数字では、ありません。")
                Return False
            End If
            '制限容量は0以上であること（読み込み時にULongへ変換する為）
            If CDbl(txtSize.Text) < 0 Then
                MessageBox.Show("制限容量が0以上の数字では、ありません。")
                Return False
            End If
        End If
        Return True
    End Function

    '---------------------------------------------------------------------
    '   容量表示ボタン押下
    '   表示方法　＝　容量を表示する
    '---------------------------------------------------------------------
    Private Sub BtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRefresh.Click
        BtnRefresh.ActionClick(My.Resources.容量表示ボタンA, My.Resources.容量表示ボタンB)
        'フォルダの容量を表示する
        SetdgvFolderList(DISP_MODE.FileSize)
    End Sub

    '---------------------------------------------------------------------
    '   削除ボタン押下　
    '   指定レコードを抹消する
    '---------------------------------------------------------------------
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        BtnDelete.ActionClick(My.Resources.削除A, My.Resources.削除B)
        'チェック処理
        Dim blSuccess As Boolean = CheckInputText(UPDATE_MODE.Delete)
        If blSuccess = False Then
            Exit Sub
        End If

        'ファイル処理
        Dim sr As New System.IO.StreamReader(FOLDER_PATH_FILE, _
              System.Text.Encoding.GetEncoding(932))     'Shift_JIS
        Dim strArray(2) As String
        '読み込み
        Dim al As New ArrayList
        ' The whole file is read into memory as split lines first, because the same file is then
        ' reopened for overwriting.
        While sr.Peek() > -1
            Dim strFolderName As String
            strFolderName = sr.ReadLine
            strArray = strFolderName.Split(vbTab)   'フォルダパスファイルの内容を分割
            al.Add(strArray)
        End While
        sr.Close()

        ' Overwrite mode empties the file before writing, so each kept line is written back from
        ' the list in its original order.
        Dim sw As New System.IO.StreamWriter(FOLDER_PATH_FILE, _
          False, System.Text.Encoding.GetEncoding(932))    'Shift_JIS
        Dim drw As DataGridViewRow
        drw = dgvFolderList.CurrentRow()
        Dim temp(2) As String
        For i As Integer = 0 To al.Count - 1
            temp = CType(al(i), String())
            ' Every line whose path equals the selected row's folder is dropped, so duplicate
            ' entries for one path are all removed together.
            If temp(0) <> drw.Cells("colFolder").Value Then
                sw.WriteLine(String.Join(vbTab, temp))
            End If
        Next
        sw.Close()
        initCtl()   '各制御の初期化
        'データグリッドに表示
        SetdgvFolderList(DISP_MODE.File)
    End Sub

    '--------------------------------------------------
    '   サブフォルダ表示
    '   サブフォルダ表示するチェック時に表示内容を変える
    '--------------------------------------------------
    Private Sub chkSubFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubFolder.CheckedChanged
        ' Toggling subfolders always falls back to File mode, so sizes disappear until the next
        ' refresh or timer tick.
        SetdgvFolderList(DISP_MODE.File)
    End Sub

    '--------------------------------------
    '   修正ボタン押下時
    '      選択中の行を更新する
    '--------------------------------------
    Private Sub btnUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpDate.Click
        'チェック処理
        '更新行は、TOPフォルダが同じパスであること
        Dim blSuccess As Boolean = CheckInputText(UPDATE_MODE.Edit)
        If blSuccess = False Then
            Exit Sub
        End If

        ' The button image changes only after the checks pass, unlike the other buttons.
        btnUpDate.ActionClick(My.Resources.更新A, My.Resources.更新B)
        'ファイル処理
        Dim sr As New System.IO.StreamReader(FOLDER_PATH_FILE, _
              System.Text.Encoding.GetEncoding(932))     'Shift_JIS
        Dim strArray(2) As String
        '読み込み
        Dim al As New ArrayList
        While sr.Peek() > -1
            Dim strFolderName As String
            strFolderName = sr.ReadLine
            strArray = strFolderName.Split(vbTab)   'フォルダパスファイルの内容を分割
            al.Add(strArray)
        End While
        sr.Close()
        Dim sw As New System.IO.StreamWriter(FOLDER_PATH_FILE, _
                   False, System.Text.Encoding.GetEncoding(932))    'Shift_JIS
        Dim drw As DataGridViewRow
        drw = dgvFolderList.CurrentRow()
        Dim temp(2) As String
        For i As Integer = 0 To al.Count - 1
            temp = CType(al(i), String())
            ' Each line whose path equals the selected row's folder is replaced by the text box
            ' path and limit. A changed path therefore moves that entry to the new folder while
            ' keeping its place in the file.
            If drw.Cells("colFolder").Value = temp(0) Then
                sw.WriteLine(Me.txtPath.Text & vbTab & Me.txtSize.Text)
            Else
                sw.WriteLine(String.Join(vbTab, temp))
            End If
        Next
        sw.Close()
        initCtl()   '各制御の初期化
        'データグリッドに表示
        SetdgvFolderList(DISP_MODE.File)
    End Sub

    '----------------------------------------------------------------
    '   一分にいちどデータグリットが更新される　表示モード＝更新表示
    '
    '----------------------------------------------------------------
    Private Sub timRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timRefresh.Tick
        ' Each tick rebuilds the grid in FileSize mode, walking every listed folder again, and
        ' uses the current state of chkSubFolder.
        SetdgvFolderList(DISP_MODE.FileSize)
    End Sub


    Private Sub btnSizeHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSizeHtml.Click
        ' The button text doubles as the panel state: "－" means the panel is shown and hides it,
        ' and "＋" means it is hidden and shows it. Any other text leaves both unchanged.
        If btnSizeHtml.Text = "－" Then
            pnlHtmlPage.Visible = False
            btnSizeHtml.Text = "＋"
        ElseIf btnSizeHtml.Text = "＋" Then
            pnlHtmlPage.Visible = True
            btnSizeHtml.Text = "－"
        End If
    End Sub
End Class
