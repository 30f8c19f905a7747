' Reads the saved results, totals questions and correct answers for each of stages 1 to 10, and
' shows each stage's score as a horizontal bar chart. SetDataToChart builds a DataTable from the
' totals and binds it to Chart1; Chart1_PostPaint reads that same table back from the chart's
' DataSource to write the counts beside each bar, so both methods rely on the table's column names
' and row order.
Imports System.Data
Imports System.Drawing
Imports System.IO
Public Class FormResult
    '--------------------------------------------------------------------------------

    Private Sub FormResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetDataToChart()
        ClientSize = New Size(Chart1.Location.X * 2 + Chart1.Width,
                             Chart1.Location.Y * 2 + Chart1.Height)
    End Sub

    '-----------------------------------------------------------------------------
    Private Sub SetDataToChart()            '読み込んだ成績をチャートに表示する
        Dim ResultList As New List(Of String)                   '全成績リスト
        ' Each line of result.txt is read as 'stage,questions,correct'; the stage is the text
        ' before the first comma.
        Dim Res As New StreamReader(Application.StartupPath & "\Parts\result.txt")
        Dim TopList As New List(Of String)                      'ステージと問題数/得点
        Dim DT As DataTable
        Dim DRow As DataRow

        While Res.EndOfStream = False                           '成績読み込み
            ResultList.Add(Res.ReadLine)
        End While

        Res.Close()
        '
        For N = 1 To 10
            Dim StgNum As String = N.ToString
            Dim StgData = (
                        From recV In ResultList
                        Where GetStage(recV) = StgNum
            )

            Dim qCount As Integer = StgData.Count           '問題数を数える
            If qCount <> 0 Then
                Dim rNum As Integer = 0                     '問題数
                Dim cNum As Integer = 0                     '正答数
                ' Sums every attempt of the stage: lines '2,5,4' and '2,5,3' give 10 questions and
                ' 7 correct.
                For Each Work As String In StgData
                    Dim RWork() As String = Work.Split(",")
                    rNum += CInt(RWork(1))                      '問題数処理
                    cNum += CInt(RWork(2))                      '正答数処理
                Next
                '加工データーを結果リストに加える"
                TopList.Add(StgNum & "," & rNum & "," & cNum)
            End If
        Next

        'データテーブル作成
        DT = New DataTable
        'データテーブルを定義
        DT.Columns.Add(New DataColumn("学習内容", GetType(String)))
        DT.Columns.Add(New DataColumn("得点", GetType(Integer)))
        DT.Columns.Add(New DataColumn("問題数", GetType(Integer)))
        DT.Columns.Add(New DataColumn("正答数", GetType(Integer)))

        'データテーブルに入れるデータの元となるデータを定義
        Dim StageTitle() = {" 1　文字をふくむ項の加減　2x+3x",
                            " 2　文字をふくむ項と数の項の加減　2x+1+…",
                            " 3　１次式の加減　(-x+3)-(2x-5)",
                            " 4　文字をふくむ項と数の乗法　-3x×5",
                            " 5　文字をふくむ項と数の除法　6x÷(-3)",
                            " 6　数と1次式の乗法　-2(3x+1)",
                            " 7　１次式と数の乗法　(5x-2)×3",
                            " 8　１次式と数の除法　(10x+5)÷(-5)",
                            " 9　分母が数の１次式と数の乗法　[2x+1]/…",
                            "10　数と１次式の乗法どうしの加減　-2(3x+…"}                       '名称リスト

        For Each Kari In TopList            'DataTableに格納するデータをリストから取り出す
            Dim Work() As String = Kari.Split(",")
            ' Stage numbers 1 to 10 map to StageTitle indexes 0 to 9.
            Dim Stage As Integer = CInt(Work(0)) - 1    'ステージ名番号
            Dim Qnum As Integer = CInt(Work(1))         '問題数
            Dim Result As Integer = CInt(Work(2))       '正解数

            'Row要素を追加
            DRow = DT.NewRow
            DRow(0) = StageTitle(Stage)
            ' Score is the whole-number percentage, rounded down by integer division: 7 correct of
            ' 10 gives 70, 2 of 3 gives 66. A stage with zero questions scores 0 instead of
            ' dividing by zero.
            If Qnum = 0 Then
                DRow(1) = 0
            Else
                DRow(1) = (100 * Result) \ Qnum
            End If
            DRow(2) = Qnum
            DRow(3) = Result

            'データテーブルにデータを追加
            DT.Rows.Add(DRow)
        Next

        'Chart1の設定
        With Chart1
            .Size = New Size(600, 480)
            .Series.Clear()                  'シリーズをすべて削除
            .Legends.Clear()                 '凡例をすべて削除
            .BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid 'グラフの枠線（実線）
            .BorderlineColor = Color.Green   '枠線の色
            .BorderlineWidth = 3             '枠線の幅
            .Legends.Add("得点")             '凡例を追加
            ' The series is bound by column name, with stage titles on the category axis and the
            ' 得点 column as bar length.
            .DataSource = DT                 'データソースを設定

            'シリーズを追加
            Dim SName = DT.Columns(1).ColumnName
            .Series.Add(SName)

            With .Series(SName)
                .ChartType = DataVisualization.Charting.SeriesChartType.Bar  '横棒グラフ
                .XValueMember = DT.Columns(0).ColumnName
                .YValueMembers = SName
                .Color = Color.Aqua          '塗りつぶしの色
                .BorderColor = Color.Blue    '外枠の色
                .BorderWidth = 1             '外枠の幅
            End With

            'グラフの設定
            With .ChartAreas(0)
                'x軸の設定
                .AxisX.TitleFont = New Font("メイリオ", 10.0!)   'x軸タイトルのフォント
                .AxisX.Title = "学習内容(ステージ)"             'x軸のタイトル
                ' In a Bar chart the category axis runs vertically, so reversing it puts stage 1
                ' at the top.
                .AxisX.IsReversed = True                         'x軸のラベルを逆順にする
                .AxisX.LabelStyle.Font = New Font("メイリオ", 8.0!)   'ラベルの項目のフォント
                .AxisX.Interval = 1                              'x目盛り間隔
                .AxisX.MajorGrid.LineColor = Color.LightGray     '主目盛り線の色

                'y軸の設定
                .AxisY.TitleFont = New Font("メイリオ", 10.0!)   'y軸タイトルのフォント
                .AxisY.Title = "得　点"                          'y軸のタイトル
                ' Scores are percentages, so the value axis is fixed at 0 to 100.
                .AxisY.Maximum = 100                             'y目盛りの最大値
                .AxisY.Interval = 20                              'y目盛り間隔
                .AxisY.MajorGrid.LineColor = Color.LightGray     '主目盛り線の色
            End With
        End With

    End Sub

    ''' <summary>
    ''' Returns the text before the first comma, so each result line needs at least one comma.
    ''' </summary>
    Private Function GetStage(result As String) As String       'ステージ部分を取り出す
        Dim Index As Integer = result.IndexOf(",")
        Return result.Substring(0, Index)
    End Function

    '------------------------------------------------------------------------------------------------
    Private Sub Chart1_PostPaint(ByVal sender As Object, ByVal e As DataVisualization.Charting.ChartPaintEventArgs) Handles Chart1.PostPaint
        ' Runs after the chart area has been drawn, so the text lands on top of the bars.
        If TypeOf e.ChartElement Is DataVisualization.Charting.ChartArea Then           '文字列や棒グラフが書かれた後
            Dim DT As DataTable = sender.DataSource
            Dim ca As DataVisualization.Charting.ChartArea = e.ChartElement
            Dim axX As DataVisualization.Charting.Axis = ca.AxisX                       'x軸
            Dim axY As DataVisualization.Charting.Axis = ca.AxisY                       'y軸
            Dim srs As DataVisualization.Charting.Series = sender.Series.Item(0)        'データに代入
            Dim g As Graphics = e.ChartGraphics.Graphics                                'Graphics
            Dim fnt As New Font(Font.Name, 8)                                           '文字列描画に使うフォント

            For i As Integer = 0 To DT.Rows.Count - 1
                Dim DR As DataRow = DT.Rows(i)
                Dim Score As Integer = CInt(DR("得点"))
                Dim QN As Integer = CInt(DR("問題数"))
                Dim RN As Integer = CInt(DR("正答数"))

                '指定された点の座標をピクセル値になおす
                Dim pxX As Double = axX.ValueToPixelPosition(i + 1)             '棒の下部
                Dim pxY As Double = axY.ValueToPixelPosition(Score)             '棒の上部
                Dim pt As New PointF(CSng(pxY), CSng(pxX))                      '描画する座標
                Dim str As String = "問題数" & QN & "正答数" & RN               '描画する文字列
                Dim sf As New StringFormat                                      '描画する文字列についての各種情報
                sf.Alignment = StringAlignment.Near
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(str, fnt, Brushes.Black, pt, sf)
                sf.Dispose()
            Next
            fnt.Dispose()
        End If
    End Sub

End Class
