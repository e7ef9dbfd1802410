' Builds a launcher window from hanlan.ini in the startup folder. On load, the CONFIG section
' supplies the title, icon, background image and three version parts, and the BUTTON section
' supplies TYPEn, NAMEn and FILEn for buttons 1 to 5. Load hides all five buttons and then shows
' only those whose type is not -1. It stores each type and file in arrays indexed by button
' number. Each click passes its number to execFile, which reads those arrays, the title and the
' version fields, so it relies on Load having filled them.
Imports System.IO

Public Class frmHanLan

    '--------------------------------------------------------------------------------
    '　[hanlan]
    '　　より高性能な何かになるかもしれないランチャー
    '
    '概要
    '　5つまでのボタンを用意し、任意の動作をさせる。
    '  iniファイルを読み込み、ボタンの種類によってファイルを起動するか、内部
    '  機能を起動する。
    '
    '履歴
    '2013.10.27 作成開始
    '2013.10.30 リリース
    '--------------------------------------------------------------------------------

    '定数定義
    ' TYPEn values: 0 opens FILEn, 1 shows the version, 2 closes the launcher; -1 hides the
    ' button.
    Private Const CST_EXEFILE As Integer = 0     '実行ファイル
    Private Const CST_SHOWVERSION As Integer = 1 'バージョン情報
    Private Const CST_QUIT As Integer = 2        '終了


    'モジュールレベル変数
    Private eiHLan As EasyIni.EasyIni

    'アプリケーション使用変数
    Private strTitle As String        'タイトル
    ''' <summary>
    ''' The bound of 5 gives six slots (0 to 5), so button numbers 1 to 5 index directly and slot 0
    ''' stays unused.
    ''' </summary>
    Private intBtnType(5) As Integer  'ボタンの機能
    Private strBtnFile(5) As String   '実行ファイル
    ''' <summary>
    ''' The three version parts are combined only in execFile's version message.
    ''' </summary>
    Private intVerMajor As Integer　　'バージョンメジャー
    Private intVerMinorA As Integer　 'バージョンマイナーA
    Private intVerMinorB As Integer　 'バージョンマイナーB
    ''' <summary>
    ''' FILEn entries are joined to this folder in execFile, so they are relative paths.
    ''' </summary>
    Private strAppPath As String      '実行ファイルパス

    Private Sub frmHanLan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'iniファイルの読み込み
        eiHLan = New EasyIni.EasyIni

        ' The ini path uses the executable's folder, not the working directory, so the file is
        ' found whichever directory the launcher is started from.
        strAppPath = Application.StartupPath
        eiHLan.INIFileName = strAppPath & "\" & "hanlan.ini"
        eiHLan.INIAppName = "CONFIG"

        'タイトルの設定
        strTitle = eiHLan.EasyGetStr("TITLE")
        Me.Text = strTitle

        'その他設定読み込み
        Dim strIcon As String                  'アイコン
        Dim strBackImg As String               'バックグランドイメージ
        Dim strBtnName As String               'ボタン名称
        Dim btnCount As Integer                 'ボタン数
        Dim btnTypeName As String              'ボタンタイプのiniファイル名
        Dim btnNameName As String              'ボタン名称のiniファイル名
        Dim btnFileName As String              'ファイル名のiniファイル名

        'アイコンの設定
        strIcon = eiHLan.EasyGetStr("ICON")
        ' The icon and background values are passed to the loaders unchanged, so a relative entry
        ' resolves against the working directory, not strAppPath, and a missing file raises an
        ' exception here before any button is set up.
        Me.Icon = New Icon(strIcon)

        '背景画像の設定
        strBackImg = eiHLan.EasyGetStr("BACKGROUND")
        Me.BackgroundImage = Image.FromFile(strBackImg)

        'バージョン番号の設定
        intVerMajor = eiHLan.EasyGetVal("APVER_A")
        intVerMinorA = eiHLan.EasyGetVal("APVER_B")
        intVerMinorB = eiHLan.EasyGetVal("APVER_C")

        'ボタン設定の読み込み

        '全てのボタンを消す
        eiHLan.INIAppName = "BUTTON"
        For btnCount = 1 To 5
            Call changeBtnVisible(btnCount, False)
        Next btnCount

        '使用するボタンのみ表示
        For btnCount = 1 To 5
            'ボタンタイプを調べる
            btnTypeName = "TYPE" & Format(btnCount, "0")
            ' For example, button 3 reads key TYPE3 and stores its value in intBtnType(3).
            intBtnType(btnCount) = eiHLan.EasyGetVal(btnTypeName)

            ' With TYPE4=-1, btnCmd4 stays hidden and strBtnFile(4) is never set. Other values
            ' show the button even when execFile has no case for them.
            If intBtnType(btnCount) <> -1 Then
                'ボタンを表示
                Call changeBtnVisible(btnCount, True)

                'ボタン名称を取得し設定
                btnNameName = "NAME" & Format(btnCount, "0")
                strBtnName = eiHLan.EasyGetStr(btnNameName)
                Call changeBtnText(btnCount, strBtnName)

                'ボタン実行ファイル名の設定
                btnFileName = "FILE" & Format(btnCount, "0")
                strBtnFile(btnCount) = eiHLan.EasyGetStr(btnFileName)
            End If
        Next btnCount


        'クラス放出
        eiHLan = Nothing
    End Sub

    ''' <summary>
    ''' Each handler passes the number that Load used as the array index for its button.
    ''' </summary>
    Private Sub btnCmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd1.Click

        'ファイルの起動
        Call execFile(1)
    End Sub

    Private Sub btnCmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd2.Click
        'ファイルの起動
        Call execFile(2)
    End Sub

    Private Sub btnCmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd3.Click
        'ファイルの起動
        Call execFile(3)
    End Sub

    Private Sub btnCmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd4.Click
        'ファイルの起動
        Call execFile(4)
    End Sub

    Private Sub btnCmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd5.Click
        'ファイルの起動
        Call execFile(5)
    End Sub

    '--------------------------------------------------------------------------------
    'サブ/関数名：changeBtnVisible()
    '機能：ボタンの表示/非表示
    '入力：int - 対象ボタン
    '　　　Boolean - 表示/非表示
    '返値：無し
    '機能説明：ボタンの表示/非表示を変える。
    '--------------------------------------------------------------------------------
    Public Sub changeBtnVisible(ByVal intBtn As Integer, ByVal blnVisible As Boolean)

        ' Numbers outside 1 to 5 match no case and change nothing.
        Select Case intBtn
            Case 1
                btnCmd1.Visible = blnVisible
            Case 2
                btnCmd2.Visible = blnVisible
            Case 3
                btnCmd3.Visible = blnVisible
            Case 4
                btnCmd4.Visible = blnVisible
            Case 5
                btnCmd5.Visible = blnVisible
            Case Else
                'do nothing
        End Select

    End Sub

    '--------------------------------------------------------------------------------
    'サブ/関数名：changeBtnText()
    '機能：ボタンの表示内容の変更
    '入力：int - 対象ボタン
    '        例）1 - btnCmd1
    '　　　String - 設定する文字列
    '返値：無し
    '機能説明：ボタンの表示内容の変更
    '--------------------------------------------------------------------------------
    Public Sub changeBtnText(ByVal intBtn As Integer, ByVal strText As String)

        Select Case intBtn
            Case 1
                btnCmd1.Text = strText
            Case 2
                btnCmd2.Text = strText
            Case 3
                btnCmd3.Text = strText
            Case 4
                btnCmd4.Text = strText
            Case 5
                btnCmd5.Text = strText
            Case Else
                'do nothing
        End Select

    End Sub

    '--------------------------------------------------------------------------------
    'サブ/関数名：execFile()
    '機能：ファイルを起動する
    '入力：int - 対象ボタン
    '       例）1 - btnCmd1
    '返値：無し
    '機能説明：対象ボタンのファイルを起動する
    '--------------------------------------------------------------------------------
    Public Sub execFile(ByVal intBtn As Integer)

        'Shell用パラメータ
        Dim strBtnFileFull As String

        '拡張子チェック用
        Dim strBtnFileEx As String
        'バージョン表示用
        Dim strMsg As String

        ' Any exception raised while launching or showing a file is caught below and reported in a
        ' message box instead of escaping the click handler.
        Try
            Select Case intBtnType(intBtn)
                Case CST_EXEFILE
                    'ファイルの起動
                    strBtnFileFull = strAppPath & "\" & strBtnFile(intBtn)
                    '拡張子を取得してから分岐

                    strBtnFileEx = Path.GetExtension(strBtnFileFull)

                    Select Case strBtnFileEx
                        ' Shell is called with Wait set to False, so the launcher closes straight
                        ' after starting the program.
                        Case ".exe"
                            'Exe Shellで実行して
                            Shell(strBtnFileFull, AppWinStyle.NormalFocus, False)
                            '終了する
                            Me.Close()
                        Case ".chm"
                            'Help Showhelp実行
                            Help.ShowHelp(Me, strBtnFileFull)
                        Case ".txt"
                            'テキストファイルはnotepadで開く
                            Shell("notepad """ & strBtnFileFull & """", AppWinStyle.MinimizedFocus, True)
                        Case ".htm"
                            'HTML/HTMファイルはWebBrowser
                            My.Forms.frmHTML.web1.Navigate(New Uri(strBtnFileFull))
                            My.Forms.frmHTML.ShowDialog()
                        ' .html files follow exactly the same path as .htm.
                        Case ".html"
                            My.Forms.frmHTML.web1.Navigate(New Uri(strBtnFileFull))
                            My.Forms.frmHTML.ShowDialog()
                    End Select

                Case CST_SHOWVERSION
                    'バージョンの表示
                    ' Str() adds a leading space to non-negative numbers, so 1, 2, 3 shows as " 1, 2. 3" in
                    ' the version message.
                    strMsg = strTitle & vbNewLine & "Version " & Str(intVerMajor) & "," & Str(intVerMinorA) & "." & Str(intVerMinorB)

                    MsgBox(strMsg, MsgBoxStyle.Information, "About")



                Case CST_QUIT
                    '終了
                    Me.Close()

                ' Types other than 0, 1 and 2, including -1, do nothing.
                Case Else
                    '何も無し
            End Select


        Catch ex As Exception
            'エラー処理
            MsgBox("異常が発生しました" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "HanLan")

        End Try

    End Sub


End Class
