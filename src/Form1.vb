Imports System.IO
Imports System.Text

Public Class Form1

    Private CollatzCsvFile As String = "CollatzTree.csv"
    Private TrancatedTreeFile As String = "TrancatedTree.csv"
    Private CollatzChainFile As String = "CollatzChain.csv"
    Private CollatzNumberFile As String = "CollatzNumber.csv"

    ''' <summary>
    ''' Each flag is true while the matching StreamWriter is open. Handlers check it to avoid
    ''' opening a second writer.
    ''' </summary>
    Public CollatzStreaming As Boolean = False
    Public TrancatedStreaming As Boolean = False
    Public ChainStreaming As Boolean = False
    Public NumberStreaming As Boolean = False

    Private CollatzStream As StreamWriter = Nothing
    Private TrancatedStream As StreamWriter = Nothing
    Private ChainStream As StreamWriter = Nothing
    Private NumberStream As StreamWriter = Nothing

    ' ゼルコバの家系図しようソフトの最大ノード数 current Zelkova specification MAX 1000 nodes
    Private MAXZELKOVA As UInt64 = 1000

    ''' <summary>
    ''' Export files go to the desktop and are overwritten on each run.
    ''' </summary>
    Private CollatzFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & CollatzCsvFile
    Private TrancatedFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & TrancatedTreeFile
    Private ChainFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & CollatzChainFile
    Private NumberFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & CollatzNumberFile

    ''' <summary>
    ''' Shift_JIS is needed so the Japanese header and the 性別 values are written in the encoding
    ''' used for these files.
    ''' </summary>
    Private sjisEnc As Encoding = Encoding.GetEncoding("Shift_JIS")
    Private ZelkovaHeader As String =
            "番号,性別,氏名,よみ,所属,肩書き,生年月日,没年月日,郵便番号," _
            + "現住所,本籍地,出生地,電話番号,携帯番号,E-mail,干支,星座," _
            + "血液型,生没,婚歴,父母,父番号,母番号,続柄,配偶者"

    Public GoonFlag As Boolean = False
    Public CancelFlag As Boolean = False
    Public StopFlag As Integer = 0
    Const Ulong3 As UInt64 = 3
    Dim ValidNumber As UInt64 = 0
    Dim Multi3Count As UInt64 = 0
    Dim MMOverFlow As UInt64 = 0
    Dim OddNumberMax As UInt64 = 0
    Dim MaxPathLength As UInt64 = 0
    Dim d = 1
    Dim h = 1
    ' d: Tree degree
    ' h: Tree height
    Dim i As UInt64 = 0
    Dim j As UInt64 = 0
    Dim MAX As UInt64 = 1		' Initial value grater than zero
    Dim odd() As UInt64
    Dim RX As UInt64 = 0
    Dim WX As UInt64 = 0
    Dim N As UInt64 = 1
    Dim SpendTimeSpan As TimeSpan = TimeSpan.Zero
    Dim Offset As UInt64 = 0
    ''' <summary>
    ''' Counts odd steps from N down to 1, where each step is 3n+1 followed by halving until odd.
    ''' Example: 7 -&gt; 11 -&gt; 17 -&gt; 13 -&gt; 5 -&gt; 1 gives 5. N = 1 gives 0. A child is
    ''' always one odd step from its parent, so this is the depth below 1.
    ''' </summary>
    Private Function GetPathLength(ByVal N As UInt64) As UInt64
        ' 入力値Nのコラッツ木の根からの集合パスの長さを計算する
        ' Receive the number N and
        ' return the order of the number in the collatz flow.

        On Error GoTo L0		'　オーバーフロー例外処理

        Dim cnt As UInt64 = 0
        Dim n1 As UInt64 = N

        Do While (n1 > 1)
            cnt += 1

            n1 = CType(3 * n1 + 1, System.UInt64)
            Do While n1 Mod 2 = 0
                n1 = n1 >> 1
            Loop

        Loop	' 入力値Nのコラッツフローにおける順序（パスの長似）を求める

        GetPathLength = cnt
        Exit Function
L0:
        Debugger.Break()

        Err.Raise(Err.Number)   ' 3n+1 passed UInt64: the caller reports it.
    End Function

    ''' <summary>
    ''' Node count of a full d-ary tree of height h is (d^(h+1) - 1) / (d - 1). Example: d = 3, h =
    ''' 5 gives (729 - 1) / 2 = 364. With d = 1 the tree is a chain of h + 1 nodes. On error it
    ''' returns 0 after a message.
    ''' </summary>
    Private Function GetMaxNumber(ByVal d As UInt64, ByVal h As UInt64) As UInt64
        ' 与えられた木の階数と高さに応じた節点の数の上限を返す。

        On Error GoTo L0         ' エラーが起きた時の制御を指定します。

        Dim result As UInt64 = 1

        If d = 1 Then
            result = 1 + h
        Else
            result = CType((d ^ (h + 1) - 1) / (d - 1), System.UInt64)
        End If

        Return result
L0:
        GetMaxNumber = 0
        MsgBox("ERROR: " & ErrorToString())
    End Function

    ''' <summary>
    ''' Also runs on Load, so MaxNumber is filled at start. Editing any of these boxes calls
    ''' ResetFlag and so cancels a running build.
    ''' </summary>
    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs) Handles RootNumber.TextChanged, MaxDegree.TextChanged, MaxHeight.TextChanged, MyBase.Load
        ' 根ノードの値、木の階数、木の高さが書き換えられたら最大ノード数を再計算する。
        ' Calculte the node number of the tree.
        On Error GoTo L0         ' エラーが起きた時の制御を指定します。

        If MaxDegree.Text = "" Or MaxHeight.Text = "" Then
            Exit Sub
        End If

        Dim DegreeMax As UInt64 = UInt64.Parse(MaxDegree.Text)
        Dim HeightMax As UInt64 = UInt64.Parse(MaxHeight.Text)
        Dim MAX As UInt64 = GetMaxNumber(DegreeMax, HeightMax)

        MaxNumber.Text = Trim(Str(MAX))
        ResetFlag()         ' 再計算したらコラッツ計算を初期化する。
        Exit Sub
L0:
        MsgBox("ERROR: " & ErrorToString())
    End Sub

    ' Calculate the collatz sequence numbers and
    ' display in the tree format.
    Private Sub Gobutton_Click(sender As Object, e As EventArgs) Handles Gobutton.Click
        ' Build the collatz tree and write to the csv file if the checkbox is checked.

        On Error GoTo L0         ' エラーが起きた時の制御を指定します。

        ' Collatz計算の停止と再開を制御する。
        If StopFlag > 0 Then
            ' 稼働中なら始まっている計算を停止する。
            Gobutton.Text = "Continue"
            StopFlag = -1
            Exit Sub
        ElseIf StopFlag < 0 Then
            ' 停止中なら始まっていた計算を再開する。
            GoonFlag = True
            Gobutton.Text = "Stop"
            StopFlag = 1
        Else
            If GoonFlag = False Then		' 計算は初めてか（計算中またはキャンセルボタンが押されていないか）。
                ' 初めてならWriteStreamを初期化する。
                ' 根ノード(root)の名前を取得する。
                ' When the program starts collatz calcuration

                If CollatzStreaming = True Then
                    Debugger.Break()    ' stream must be stoped by the previous runing. 
                End If

                N = UInt64.Parse(Start.Text)
                If N Mod 2 = 0 Then
                    MsgBox("Input an odd number in the Start from box!")
                    Exit Sub
                End If

                If N Mod 3 = 0 Then
                    MsgBox("A multiple of 3 doesn't have a subtree!")
                    Exit Sub
                End If

                ' Initial path length for displaying the progress from the root of the subtree.
                Offset = GetPathLength(N)

                ' If Zelkova format checkbox is checked.
                If ZelkovaCheck.Checked = True Then
                    CollatzStreaming = True     ' csv write stream starts
                    CollatzStream = New StreamWriter(CollatzFileName, False, sjisEnc)
                    CollatzStream.WriteLine(ZelkovaHeader)
                    Offset = GetPathLength(N)
                End If

                GoonFlag = True
                Gobutton.Text = "Stop"
                SpendTimeSpan = TimeSpan.Zero
            Else
                ' 計算中にボタンが押されたら一時停止する。
                Gobutton.Text = "Continue"
                StopFlag = -1
                Exit Sub
            End If

            RichText.Text = ""		' 前の計算結果を初期化する。
            CancelFlag = False		' Cancelボタンのフラグを初期化する。

            ' 表示メーターを初期化する。
            ValidNumber = 0
            TotalValidNumber.Text = Trim(Str(ValidNumber))

            Multi3Count = 0
            Totalmulti3Count.Text = Trim(Str(Multi3Count))
            MMOverFlow = 0
            TotalMMOverFlow.Text = Trim(Str(MMOverFlow))

            OddNumberMax = 0
            MaxOddNumber.Text = Trim(Str(OddNumberMax))
            MaxPathLength = 0
            EffectiveTreeHeight.Text = Trim(Str(MaxPathLength))

            ' コラッツ計算準備
            ' Collatz variable initiaisation

            d = UInt64.Parse(MaxDegree.Text)    ' 木の階数
            h = UInt64.Parse(MaxHeight.Text)    ' 木の高さ

            i = 0
            j = 0
            MAX = GetMaxNumber(d, h)
            ' Thrown exceptions are caught by On Error and go to L0, which reports the error and
            ' resets the state.
            If MAX > UInt64.MaxValue >> 2 Then
                Throw New System.Exception("OVERFLOW")
            End If

            MaxNumber.Text = Trim(Str(MAX)) ' 節点の数

            odd = Nothing
            ' VB sizes the array as MAX + 1 elements, indices 0 to MAX. The loop stops filling at
            ' WX = MAX.
            odd = New UInt64(MAX) {}        ' 節点の数だけメモリを準備する。
            ' COLLATZ TRANEE
            ' --------------
            ' If the source code was written in C language the odd type variable
            ' that holds the node numbers would be the ULong type array as follows:
            ' "unsigned long [] odd;" Therefore, the node number on the array would be
            ' from 0(this is same as zero) to the odd.Length-1.

            RX = 0
            WX = 0
            ' 根ノードの初期値を配列の0番目にセットする。
            odd(WX) = N     				' Set the root Collatz number at the index 0.

            If CollatzStreaming = True Then
                ' Collatz tree file format on Zelkova must be have a root number
                ExportCsvRecord(CollatzStream, Trim(Str(N)), 0, WX + 1, 0, 0, WX)
            End If

            WX += 1                         ' ポインタをインクリメントする。

            ValidNumber += 1
            TotalValidNumber.Text = Trim(Str(ValidNumber))
        End If

        ' odd() is a breadth-first queue: RX reads the parent and WX appends its children. When
        ' every queued node has been expanded, odd(RX) is an unwritten zero slot, so N = 0 below
        ' ends the build.
        Do While WX < MAX			' Collatz tree builder loop

            Dim MeterBefore As System.DateTime = DateTime.Now	' 計算速度を調べるためのタイマー開始（終わりは計算の終わり）

            ' Button clicks run inside this call. A second Go press only sets StopFlag = -1 and
            ' returns, and this loop then sees it. odd, RX, WX and the counters stay in fields, so
            ' Continue resumes from the same RX.
            Application.DoEvents()	' Give time to the GUI to be interactive.

            If CancelFlag = True Then		' Cancelボタンが押されたら計算を終了する。
                StopFlag = 0
                Gobutton.Text = "Go"
                CancelFlag = False
                Exit Do
            End If

            If StopFlag < 0 Then
                Exit Do        ' Stopボタンが押されたら計算を終了する。
            End If

            If WX >= MAX Then            ' 配列の最大ノード数以上の書き込みはエラーとする。
                Debugger.Break()
            End If

            ' Rule kept throughout: ValidNumber equals WX, because each written slot is counted
            ' once.
            If ValidNumber <> WX Then
                Debugger.Break()
            End If

            N = odd(RX)
            If N > UInt64.MaxValue Then  ' 可能な値を超えたらエラーとする。
                Debugger.Break()
            End If

            If N * 3 > UInt64.MaxValue Then	        ' UInt64.MaxValue / 2 だけど UInt64.MaxValue に変更　総数が超えた場合エラーとする。
                Debugger.Break()
            End If

            If (RX > WX) Or (N = 0) Then    ' 配列の読み込みポインタと書き込みポインタが逆転したら終了

                Exit Do
            End If

            Console.WriteLine("{0}: {1}:", RX, N)
            RichText.Text &= Str(N)			' Collatz数をRichText（表示）にセットする。

            ' If N is a muliple of 3 then it has no subtree.

            If N Mod 3 > 0 Then                ' 3x+1は除外する
                ' Multi odd number is not multi 3

                ' Collatz Odd Tree's sub tree
                Dim MM As UInt64 = GetEven(N)

                If MM = 0 Then			' オーバーフロアだったらメッセージを出して次へ
                    MMOverFlow += 1
                    TotalMMOverFlow.Text = Trim(Str(MMOverFlow))
                    RichText.Text &= vbTab & "Overflow"
                Else		' オーバーフローしていなかったら処理を続ける。

                    For j = 0 To d - 1          ' 木の階数だけループを繰り返す。
                        ' 子節点の値が倍精度整数のオーバーフローを起こしていないか確認する。
                        If WX > MAX Then		' The next write node counter is too greaater then the value would exceece the array length.
                            Debugger.Break()
                        End If

                        '　オド奇数の子節点を計算して配列にセットする。
                        ' Formula: (X * 4 - 1) / 3 == (X - 1) / 3 << 2 + 1

                        odd(WX) = CType((MM - 1) / 3, System.UInt64)
                        If odd(WX) > UInt64.MaxValue Then	' The value from the 64bit odd number calculation is more than 18 billions
                            Debugger.Break()
                        End If

                        If ValidNumber <> WX Then
                            Debugger.Break()
                        End If

                        ' 高さを確認する（木の高さの最大値に達したらループを中断する。）
                        ' Check if over the tree heght then stop expanding the node.
                        ' root node starats height zero. when WX=0, j=0.

                        Dim h2 As UInt64 = GetPathLength(odd(WX)) - Offset
                        If h2 > h Then
                            odd(WX) = 0         ' The refused child leaves the slot unwritten.
                            Exit For
                        Else
                            If h2 > MaxPathLength Then
                                MaxPathLength = h2
                                EffectiveTreeHeight.Text = Trim(Str(MaxPathLength))
                            End If
                        End If

                        ' Zelkovaのファイルフォーマットで書き込む。
                        ' GetPathLength is for out of range trouble when it tries some node over teh tree height.
                        ' Export the collatz tree as a tradtitional database file format.
                        If CollatzStreaming = True Then
                            ' Colatz Tree
                            Dim branchN As Decimal = j + 1
                            Dim kid As UInt64 = 1

                            ' Zelkova 家系図作成ソフトは最大1000世代まで対応している。
                            ' Zelkova can read only the limited records.
                            If ValidNumber < MAXZELKOVA Then
                                ' Record numbers are array index + 1, so the parent is RX + 1. The
                                ' last field is the sibling position, from 1 to d.
                                ExportCsvRecord(CollatzStream, Trim(Str(odd(WX))), RX + 1, WX + 1, kid, branchN, WX) ' 家系図ファイルへの書き込み
                            End If
                        End If

                        RichText.Text &= vbTab & Str(odd(WX))	' There is no problem printing the collatz number.

                        If odd(WX) > OddNumberMax Then ' 最大値を記録する。
                            OddNumberMax = odd(WX)
                            MaxOddNumber.Text = Trim(Str(OddNumberMax))
                        End If

                        WX += 1
                        ValidNumber += 1
                        TotalValidNumber.Text = Trim(Str(ValidNumber))
                        If ValidNumber > MAX Then Debugger.Break()
                        If ValidNumber <> WX Then Debugger.Break()
                        ' Stops at MAX nodes even in the middle of a family.
                        If WX >= MAX Then Exit For

                        ' Multiplying MM by 4 again would overflow, so the remaining siblings are
                        ' dropped. The overflow counter only counts this when more siblings were
                        ' wanted.
                        If MM > UInt64.MaxValue >> 2 Then	' UInt64.MaxValue / 4 , UInt64.MaxValue >> 2
                            ' 64bit整数はオーバーフロー
                            If j < d - 1 Then
                                MMOverFlow += 1
                                TotalMMOverFlow.Text = Trim(Str(MMOverFlow))
                                RichText.Text &= vbTab & "*"
                                Exit For
                            End If
                            Exit For
                        Else
                            MM *= 4
                            If ValidNumber <> WX Then Debugger.Break()
                        End If
                    Next    '　Chain loop

                End If
            Else		' ３の倍数かどうか調べているだけ
                ' no need calculate to understand the number is a multi of 3.
                Multi3Count += 1
                Totalmulti3Count.Text = Trim(Str(Multi3Count))
            End If

            RichText.Text &= vbCrLf				' RichTextボックスへの改行

            ' この関数はカーソルを移動するだけで、表示を視点から最終行へ移動する（RichTextボックスをスクロールする）働きはない。
            RichText.SelectionStart = RichText.Text.Length
            ' RichTextボックスをスクロールする
            RichText.ScrollToCaret()

            RX += 1
            If ValidNumber <> WX Then Debugger.Break()

            ' The span includes DoEvents and control updates. It excludes time spent paused,
            ' because a pause leaves the loop.
            SpendTimeSpan += DateTime.Now - MeterBefore
            ' hh is the hours component only, so whole days are not shown.
            SpendTime.Text = Trim(SpendTimeSpan.ToString("hh\:mm\:ss"))

        Loop	' Collatz tree loop end

        '　画面表示をリセットする。
        TotalValidNumber.Text = Trim(Str(ValidNumber))
        Totalmulti3Count.Text = Trim(Str(Multi3Count))
        TotalMMOverFlow.Text = Trim(Str(MMOverFlow))
        MaxOddNumber.Text = Trim(Str(OddNumberMax))
        EffectiveTreeHeight.Text = Trim(Str(MaxPathLength))
        SpendTime.Text = Trim(SpendTimeSpan.ToString("hh\:mm\:ss"))

        GoonFlag = False
        CancelFlag = False
        ' A paused run keeps StopFlag = -1 and "Continue". GoonFlag is set true again on resume.
        If StopFlag >= 0 Then
            Gobutton.Text = "Go"
            StopFlag = 0
        End If

        If CollatzStreaming = True Then
            CollatzStream.Close()
            CollatzStream = Nothing
            CollatzStreaming = False
        End If
        Exit Sub		' 正常終了

L0:     ' エラー発生
        MsgBox("ERROR: " & ErrorToString())
        ResetFlag()     ' 計算を初期化する。

        If CollatzStreaming = True Then
            CollatzStream.Close()
            CollatzStream = Nothing
            CollatzStreaming = False
        End If
    End Sub

    ' Calculate the successor number from the position(pos) of the number N.
    ' return the successor number
    Private Function GetNodeNumber(ByVal N As UInt64, ByVal pos As UInt64) As UInt64

        Dim result As UInt64 = 0
        If N Mod 3 = 0 Then
            ' Entered a number of 3x.
            Console.WriteLine("GetNodeNumber x3 N={0} pos={1}", N, pos)
        Else
            ' 孫ノードを計算する
            Dim Mp As UInt64 = GetEven(N)
            If Mp = 0 Then
                Console.WriteLine("GetNodeNumber MM = 0 N={0} pos={1}", N, pos)
            Else
                Dim i As UInt64
                For i = 0 To pos - 1
                    N = CType((Mp - 1) / 3, System.UInt64)
                    ' もし倍精度整数の範囲を超えたらエラー処理する
                    If N > UInt64.MaxValue Then Debugger.Break()
                    ' もし64bit変数の範囲を超えたらログを出して終了する。
                    If Mp > UInt64.MaxValue >> 2 Then
                        Console.WriteLine("GetNodeNumber $$$$$$ MM={0} > MAX/4={1}", Mp, UInt64.MaxValue >> 2)
                        If i = pos - 1 Then result = N
                        GoTo Ten
                    End If
                    Mp *= 4
                Next
                result = N
            End If
        End If
Ten:
        Return result
    End Function

    ' Return the below even number of the number at N*3+1.
    Private Function GetEven(ByVal N As UInt64) As UInt64
        Dim even As UInt64 = N
        Do While 1
            ' Checked before doubling, so even * 2 stays within UInt64.
            If even > Long.MaxValue Then
                GetEven = 0
                Console.WriteLine("GetEven M={0} > ULong.MaxValue={1}", even, ULong.MaxValue)
                Exit Function
            End If

            even *= 2
            ' The second test exists only for N = 1, whose k = 2 candidate is 4 and (4 - 1) / 3 =
            ' 1 would make 1 its own child. 1 therefore gets 16, giving children 5, 21, 85.
            If (even - 1) Mod 3 = 0 And (even - 1) / 3 <> N Then Exit Do
        Loop

        GetEven = even
        ' 0 means no usable child. Capping at MaxValue >> 2 lets a caller multiply by 4 once more
        ' without overflow.
        If even > UInt64.MaxValue >> 2 Then
            Console.WriteLine("GetEven M={0} > ULong.MaxValue >> 2=", even, UInt64.MaxValue >> 2)
            Return 0
        End If
        Return even
    End Function

    ' Chain.csv形式のコラッツ数のレコードを家系図に書き込む。
    Function ExportCsvRecord(ByVal SW As System.IO.StreamWriter, ByVal namae As String,
                             ByVal oya As UInt64, ByVal kodomo As UInt64, ByVal hubo As UInt64,
                             ByVal zokugara As UInt64, ByVal wx As UInt64) As Integer
        Dim result As Integer = 0    ' 戻り値(0=OK, -1=error)
        Dim record As String = ""
        Dim ss As String = ",男,"
        ' Sex is chosen from the record number only: multiples of 3 are 女.
        If kodomo Mod 3 = 0 Then ss = ",女,"

        ' Fields follow ZelkovaHeader: #kodomo is 番号, then 性別 and 氏名, with 1,1 in 生没 and 婚歴. hubo
        ' goes to 父母, #oya to 父番号, and zokugara to 続柄. The trailing comma is removed below.
        record = "#" + Trim(Str(kodomo)) + ss + Trim(namae) +
                ",,,,,,,,,,,,,,,,1,1," + Trim(Str(hubo)) +
                ",#" + Trim(Str(oya)) + ",," + Trim(Str(zokugara)) + ","
        record = Strings.Left(record, Len(record) - 1)	' 末尾のカンマを取り除く
        SW.WriteLine(record)
Ten:	' 書き込み
        Return result
L1:
        Debugger.Break()
        Resume Next
        Return -1
    End Function

    ''' <summary>
    ''' CancelFlag = True stops a running build at its next loop pass. With StopFlag 0 and GoonFlag
    ''' False, the next Go starts over, even after a pause.
    ''' </summary>
    Private Sub ResetFlag()
        ' 計算状態を初期化する
        Gobutton.Text = "Go"
        StopFlag = 0
        GoonFlag = False
        CancelFlag = True
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelBut.Click
        ' Cancelボタンが押された時の制御
        ResetFlag()    ' 計算状態を初期化する
    End Sub

    Private Sub GetSequence_Click(sender As Object, e As EventArgs) Handles GetSequence.Click
        ' Calculate the collatz sequence numbers and
        ' display in the tree format.
        On Error GoTo L0		' エラーが起きた時の制御を指定します。

        Dim branchSeq As String = ""
        RichText2.Text = ""
        Dim branchMax As Integer = 0
        Dim posMax As Integer = 0
        Dim outbuf As String = ""

        Dim N As UInt64 = UInt64.Parse(OddNumber.Text)
        If N > UInt64.MaxValue Then
            MsgBox("Input an odd number smaller than" & Str(UInt64.MaxValue))
        End If
        If (N Mod 2) = 0 Then
            Console.WriteLine("N={0} mod={1} max={2} N\2={3}", N, N Mod 2, UInt64.MaxValue, CLng(N) \ 2)
            MsgBox("Input an odd number smaller than" & Str(UInt64.MaxValue))
            Exit Sub
        End If

        ' If the choosen Zelkova csv tree format
        If ZelkovaCheck.Checked = True Then
            ' write also the zelkova format csv file.(collatz value starts from 0 not 1 - the odd number)

            If ChainStreaming = True Then
                Debugger.Break()   ' stream must be closed by the previous runing. 
            End If
            ChainStreaming = True
            ChainStream = New StreamWriter(ChainFileName, False, sjisEnc)
            ChainStream.WriteLine(ZelkovaHeader)
        End If

        Dim OffsetPath As UInt64 = 0
        Dim branchPos As UInt64 = 0
        Dim rootValue As UInt64 = N
        outbuf &= Str(N)
        Do While N <> 1
            posMax += 1
            outbuf &= vbCrLf

            ' ツリーの枝節を求めるには、N+1を4で割る回数で求める。
            ' X = (3 * p + 1) / 4   ノード間の計算
            ' X = 3/4p + 1/4        コラッツ奇数間のノード
            ' X + 1/4               コラッツ木にノードから計算できるのは偶数と奇数だけのツリー
            Dim branch As Integer = 1
            ' Undoing c -> 4c + 1 walks back to the first sibling, and each odd step adds one to
            ' the position. Example: 13 -> 3 gives branch 2. Then 3 * 3 + 1 = 10 -> 5 is the
            ' shared parent, so the line reads "5 [2]".
            If (N - 1) Mod 4 = 0 Then
                Do
                    N = (N - 1) >> 2
                    If N = 1 Then Exit Do

                    If N Mod 2 > 0 Then
                        branch += 1
                    End If
                Loop While (N - 1) Mod 4 = 0
            End If

            If branch > branchMax Then
                branchMax = branch
            End If

            N = 3 * N + 1
            Do While N Mod 2 = 0
                Console.WriteLine("N={0} N/2={1}", N, N >> 1)
                N >>= 1
            Loop

            outbuf &= Str(N) & " [" & Trim(Str(branch)) & "]"
            ' Prepending yields root-to-leaf order, as GetNumber reads it. Example: 13 gives "1,
            ' 2, ". The trailing ", " leaves an empty item that ends parsing.
            branchSeq = Trim(Str(branch)) & ", " & branchSeq
            branchPos += 1
            ' Export the collatz odd series csv format file.
            If ChainStreaming = True Then
                ' The chain runs from the input (#1) up to 1, and each record names the next
                ' record as its parent.
                ExportCsvRecord(ChainStream, Trim(Str(rootValue)), branchPos + 1, OffsetPath + 1, 1, 1, branchPos) ' 子は枝番号に１を加える。
            End If
            rootValue = N
            OffsetPath = branchPos
        Loop

        ' finally writes same as the root number as leaf.
        If ChainStreaming = True Then
            branchPos += 1
            ExportCsvRecord(ChainStream, Trim(Str(N)), branchPos + 1, OffsetPath + 1, 0, 0, branchPos)
        End If

        RichText2.Text = outbuf
        MaxDegree2.Text = Trim(Str(branchMax))
        TreeHeight.Text = Trim(Str(posMax))
        If BranchCheck.Checked = True Then BranchList.Text = branchSeq
        If ChainStreaming = True Then
            ChainStreaming = False
            ChainStream.Close()
            ChainStream = Nothing
        End If
        Exit Sub	'	正常終了

L0:
        MsgBox("ERROR: " & ErrorToString())
        If ChainStreaming = True Then		' ファイルストリームが開いていたら終了する。
            ChainStreaming = False
            ChainStream.Close()
            ChainStream = Nothing
        End If
    End Sub

    Private Sub Start_TextChanged(sender As Object, e As EventArgs) Handles Start.TextChanged
        ResetFlag()
    End Sub

    Private Sub GetNumber_Click(sender As Object, e As EventArgs) Handles GetNumber.Click
        On Error GoTo L0		'　オーバーフロー例外処理
        ' Get the next number from the sequence and options.
        Dim branchItems() As String = Split(BranchList.Text, ",")
        Dim backNumber As UInt64 = 0
        Dim posMax As Integer = 0
        Dim branchMax As Integer = 0

        For Each buf As String In branchItems
            Console.WriteLine(buf)
        Next
        If branchItems.Length = 0 Then
            Exit Sub
        End If

        If ZelkovaCheck.Checked = True Then		' If Zelkova format checkbox is checked.
            If NumberStreaming = True Then
                Debugger.Break()   ' stream must be closed by the previous runing. 
            End If

            NumberStreaming = True		' csv write stream starts
            NumberStream = New StreamWriter(NumberFileName, False, sjisEnc)
            NumberStream.WriteLine(ZelkovaHeader)
        End If

        Dim OffsetPath As UInt64 = 0
        Dim branchPos As UInt64 = 0
        RichText2.Text = ""
        Dim N As UInt64 = UInt64.Parse(RootNumber.Text)
        If NumberStreaming Then
            ' write the name number.
            ExportCsvRecord(NumberStream, Trim(Str(N)), 0, branchPos + 1, 0, 0, branchPos)
        End If
        branchPos += 1
        For Each bp As String In branchItems
            bp = Trim(bp)
            If bp = "" Or bp = Chr(10) Or bp = Chr(13) & Chr(10) Then
                Exit For
            End If

            Dim pos As UInt64 = UInt64.Parse(bp)
            If pos > posMax Then posMax = CType(pos, Integer)
            ' 0 ends the list, because GetNodeNumber needs pos >= 1.
            If pos = 0 Then
                Exit For
            End If

            ' 枝番号＞１
            If N Mod 3 = 0 Then
                Console.WriteLine("3x $$$$$$$$$$$$ N={0} pos={1}", N, bp)
                MsgBox("N=" & Str(N) & " is muliple of 3 pos=" & Str(backNumber))
                Exit For
            End If

            ' Here branchMax counts steps and posMax holds the largest position. This is the
            ' reverse of their roles in GetSequence_Click.
            branchMax += 1
            Dim k As UInt64 = GetNodeNumber(N, pos)
            Console.WriteLine("pos={0} successor={1}", bp, k)
            If k = 0 Then
                MsgBox("N=" & Str(N) & " Range Overflow pos=" & Str(backNumber))
                Exit For
            Else
                RichText2.Text &= Str(N) & " [" & Trim(Str(pos)) & "]" & vbCr
            End If

            If NumberStreaming = True Then
                ExportCsvRecord(NumberStream, Trim(Str(k)), OffsetPath + 1, branchPos + 1, 1, 1, branchPos) 'Write files as a CSV format.
            End If
            N = k
            backNumber = pos
            OffsetPath = branchPos
            branchPos += 1
        Next
        RichText2.Text &= Str(N)        ' Show the last number in the next position.
        MaxDegree2.Text = Trim(Str(posMax))
        TreeHeight.Text = Trim(Str(branchMax))
        If NumberStreaming = True Then
            NumberStreaming = False
            NumberStream.Close()
            NumberStream = Nothing
        End If
        Exit Sub	' 正常終了
L0:
        MsgBox("ERROR: " & ErrorToString())
        If NumberStreaming = True Then		' check if the stream is opend.
            NumberStreaming = False		' close the stream
            NumberStream.Close()
            NumberStream = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Prints N and its first d children, writing one record per child. writeIndex is advanced for
    ''' the caller. Returns the child at pos, or 0 when that child was not produced.
    ''' </summary>
    Private Function DumpSuccessors(ByVal readIndex As UInt64, ByRef writeIndex As UInt64, ByVal N As UInt64, ByVal d As UInt64, ByVal pos As UInt64, ByVal SW As StreamWriter) As UInt64
        ' Read the number N and show k-successors.    
        Dim result As UInt64 = 0
        Dim k As UInt64 = 0
        If N > UInt64.MaxValue Then Debugger.Break()
        If N * 3 > UInt64.MaxValue Then Debugger.Break()	' UInt64.MaxValue / 2 : UInt64.MaxValue
        Console.WriteLine("N={0} d=(1)", N, d)

        RichText2.Text &= Str(N)
        If N Mod 3 <> 0 Then
            Dim MM As UInt64 = GetEven(N)
            If MM = 0 Then
                RichText2.Text &= vbTab & "Overflow"
                GoTo L0
            End If

            For k = 0 To d - 1

                Dim c As UInt64 = CType((MM - 1) / 3, System.UInt64)
                If c > UInt64.MaxValue Then Debugger.Break()
                RichText2.Text &= vbTab & Str(c)

                ' Export the csv format file.
                Dim branchN As Decimal = k + 1 ' Offset 0 => 1
                Dim kid As UInt64 = 1
                If SW IsNot Nothing Then
                    ExportCsvRecord(SW, Trim(Str(c)), readIndex + 1, writeIndex + 1, kid, branchN, 0)
                End If

                If k + 1 = pos Then result = c
                If MM > UInt64.MaxValue >> 2 Then	' UInt64.MaxValue >> 2 
                    If k >= d - 1 Then	' 64bit整数はオーバーフロー
                        Exit For
                    End If
                    RichText2.Text &= vbTab & "Overflow"
                    Exit For
                Else
                    MM *= 4
                    writeIndex += 1
                End If
            Next
            RichText2.Text &= vbCrLf		' RichTextボックスへの改行
            ' この関数はカーソルを移動するだけで、表示を視点から最終行へ移動する（RichTextボックスをスクロールする）働きはない。
            RichText2.SelectionStart = RichText2.Text.Length
            ' RichTextボックスをスクロールする
            RichText2.ScrollToCaret()
        End If
L0:
        Return result
    End Function

    Private Sub TrancTree_Click(sender As Object, e As EventArgs) Handles TrancTree.Click
        On Error GoTo L0		'　オーバーフロー例外処理

        ' Calculate all successor numbers and return the last position number and layers of the nth successors.
        BranchList.Text = Trim(BranchList.Text)
        Dim branchItems() As String = Split(BranchList.Text, ",")
        Dim backNumber As UInt64 = 0
        Dim layer As UInt64 = 0

        For Each bp As String In branchItems
            Console.WriteLine(bp)
        Next
        If branchItems.Length = 0 Then
            Exit Sub
        End If

        If ZelkovaCheck.Checked = True Then		' If Zelkova format checkbox is checked.
            If TrancatedStreaming = True Then
                Debugger.Break()        ' The stream has no chance to be opend when the program starts runninng.
            End If
            TrancatedStreaming = True   ' csv write stream starts
            TrancatedStream = New StreamWriter(TrancatedFileName, False, sjisEnc)
            TrancatedStream.WriteLine(ZelkovaHeader)
        End If

        Dim OffsetPath As UInt64 = 0
        Dim branchPos As UInt64 = 0
        Dim N As UInt64 = UInt64.Parse(RootNumber.Text)
        Dim r As UInt64 = 0

        ' get the max degree of the branchLit
        For Each bp As String In branchItems
            bp = Trim(bp)
            If bp = "" Or bp = Chr(10) Or bp = Chr(13) & Chr(10) Then
                Exit For
            End If
            Dim bp2 As UInt64 = UInt64.Parse(bp)
            If bp2 > r Then r = bp2
            If bp2 = 0 Then
                Exit Sub
            End If
        Next
        MaxDegree2.Text = Trim(Str(r))

        If TrancatedStreaming Then
            ' write the name number (first node value)
            ExportCsvRecord(TrancatedStream, Trim(Str(N)), 0, branchPos + 1, 0, 0, 0)
        End If

        branchPos += 1
        RichText2.Text = ""
        For Each bp As String In branchItems
            bp = Trim(bp)
            If bp = "" Or bp = Chr(10) Or bp = Chr(13) & Chr(10) Then
                Exit For
            End If

            Dim pos As UInt64 = UInt64.Parse(bp)
            If pos = 0 Then
                Exit For
            End If

            ' 枝番号＞１
            If N Mod 3 = 0 Then
                Console.WriteLine("3x $$$$$$$$$$$$ N={0} pos={1}", N, bp)
                MsgBox("N=" & Str(N) & " is muliple of 3 pos=" & Str(backNumber))
                Exit For
            End If

            Dim childIndex As UInt64 = branchPos + pos - 1  ' the chosen child's record index
            layer += 1
            Dim k As UInt64 = DumpSuccessors(OffsetPath, branchPos, N, r, pos, TrancatedStream)
            Console.WriteLine("pos={0} successor={1}", bp, k)
            If k = 0 Then
                MsgBox("N=" & Str(N) & " Range Overflow pos=" & Str(backNumber))
                Exit For
            End If
            N = k
            backNumber = pos
            OffsetPath = childIndex
        Next
        RichText2.Text &= Str(N)		' Show the last number in the next position.
        TreeHeight.Text = Trim(Str(layer))
        If TrancatedStreaming Then
            TrancatedStreaming = False
            TrancatedStream.Close()
            TrancatedStream = Nothing
        End If
        Exit Sub	' 正常終了
L0:
        MsgBox("ERROR: " & ErrorToString())
        If TrancatedStreaming Then		' check if the stream is opend.
            TrancatedStreaming = False  ' close the stream
            TrancatedStream.Close()
            TrancatedStream = Nothing
        End If
    End Sub

End Class
