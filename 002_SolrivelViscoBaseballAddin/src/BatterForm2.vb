' Lets the user enter one batting result, a runner advance or out, or a player change for the
' current play context. Each input becomes PlayRecord data through InputController, which is then
' passed to PlayAction or, when no PlayAction is set, ends the form with DialogResult.OK.
' RefreshLabel redraws the inning, score, count and runner picture and rebuilds the runner menus
' from _param.PlayContext. It also rebuilds _runnerOrderOfMenuItem, which the runner menu handlers
' need to turn a menu position into a batting order. Within the form, RefreshLabel runs only from
' the constructor, so a changed PlayContext appears only after RefreshLabel is called again.
Imports Solrivel.Visco.Baseball

Friend Class BatterForm2

#Region "メンバ変数"

    '（プロパティ）フォームのパラメータ
    Private _param As BatterFormParam

    'メニュー．選手情報（追加情報）
    Private _menuAdvItems(3) As MenuItem

    'メニュー．選手情報（アウト情報）
    Private _menuOutItems(3) As MenuItem

    'メニュー．選手情報（代走情報）
    Private _menuPRItems(3) As MenuItem

    'メニューのランナーオーダー（MenuItemのindexとリンクしたランナーの打順を返す）
    Private _runnerOrderOfMenuItem As List(Of Integer)

    '入力結果のプレイレコードが格納される
    Private _records As List(Of PlayRecord)

    '二重クリックする際の処理中フラグ
    Private _stillProcess As Boolean

    '入力結果の配列が格納されたActionの呼び元へ返される
    Public PlayAction As Action(Of BatterForm2)

    '（非同期）メンバ変更選択直後に呼ばれる
    Public MemberChangedAction As Action(Of BatterForm2)

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' Order matters: _param must be set before RefreshLabel reads _param.PlayContext, and
    ''' initVariables must fill the menu arrays before updateMenuItem sets Visible and Text on their
    ''' elements.
    ''' </summary>
    Public Sub New(param As BatterFormParam)
        Try
            InitializeComponent()
            _param = param

            '変数およびGifイメージを初期化
            initGifImages()
            initVariables()

            'ラベル類の内容も更新
            RefreshLabel()
        Catch ex As Exception

            ' Any failure is shown and swallowed, so the caller still gets a form object, possibly
            ' with images, menus or labels left unset.
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

#End Region

#Region "パブリックメソッド"

    ''' <summary>プレイレコード</summary>
    Public ReadOnly Property PlayRecords() As List(Of PlayRecord)
        Get
            ' Nothing until an input has produced records; each new input replaces the list rather
            ' than adding to it.
            Return _records
        End Get
    End Property

    ''' <summary>パラメータプロパティ</summary>
    Public ReadOnly Property Param() As BatterFormParam
        Get
            Return _param
        End Get
    End Property

    ''' <summary>
    ''' ラベル類を更新する（外部参照用）
    ''' </summary>
    Public Sub RefreshLabel()
        'スコアおよびイニングのラベルを更新
        updateInningLabel(_param.PlayContext)

        'カウントのラベルを更新
        updateCountLabel(_param.PlayContext.BallCounts)

        'ランナーアイコンを更新
        updateRunnerIcon(_param.PlayContext.Run)

        'メニュー．ランナー系項目（ランナー状況による）を更新する
        updateMenuEnabled(_param.PlayContext.Run)

        'メニュー．選手情報（ランナー状況および打順情報）の文言を更新する
        updateMenuItem(_param.PlayContext.Run)
    End Sub

#End Region

#Region "イベント処理"

    ''' <summary>フォームロード</summary>
    Private Sub BatterForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Button pictures are sized from each button's Height at the time the form loads.
        initButtonIcons()

    End Sub

    ''' <summary>フォームクロース後</summary>
    Private Sub BatterForm_Closed(sender As System.Object, e As System.EventArgs) Handles MyBase.Closed

    End Sub

    ''' <summary>「閉じる」ボタン押下</summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>打席結果入力系ボタン押下</summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click, Button9.Click, Button8.Click, Button7.Click, Button6.Click, Button5.Click, Button4.Click, Button3.Click, Button16.Click, Button15.Click, Button14.Click, Button13.Click, Button12.Click, Button11.Click, Button2.Click, Button1.Click

        Try
            ' Animation pumps messages with Application.DoEvents, so a second click can arrive
            ' while the first is still animating; this flag makes that nested click return at
            ' once.
            If _stillProcess Then Return
            _stillProcess = True

            Try
                Dim btn As Button = DirectCast(sender, Button)
                '入力内容を取得（ボタンのTagに結果IDがセットされている）
                Dim ballId As ViscoStencil.BallIDs = CType(CInt(btn.Tag), ViscoStencil.BallIDs)

                'プレイ前アニメーション
                animBeforePlay(ballId)

                'プレイレコード変換させ、ハンドラ実行
                InputBatter(ballId)

                'プレイ後アニメーション
                animAfterPlay(ballId)

            Finally
                ' Reset in Finally so an exception from animation or input does not leave every
                ' result button ignored for the rest of the form's life.
                _stillProcess = False
            End Try
        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>各ランナー．進塁メニュー押下</summary>
    Private Sub menuAdv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuAdv4.Click, menuAdv3.Click, menuAdv2.Click, menuAdv1.Click
        Try
            Dim item As MenuItem = DirectCast(sender, MenuItem)

            'プレイレコード変換させ、ハンドラ実行
            InputRunnerAdvance(_runnerOrderOfMenuItem(item.Index))

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>各ランナー．アウトメニュー押下</summary>
    Private Sub menuOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuOut4.Click, menuOut3.Click, menuOut2.Click, menuOut1.Click
        Try
            Dim item As MenuItem = DirectCast(sender, MenuItem)

            'プレイレコード変換させ、ハンドラ実行
            InputRunnerOut(_runnerOrderOfMenuItem(item.Index))

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>代打メニュー押下</summary>
    Private Sub menuPH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPH.Click
        Try
            ' A pinch hitter is tied to the current batter, so the context's BattingOrder is
            ' passed rather than a runner's order.
            InputMemberChange(MasuMenuType.PinchHitter, _param.PlayContext.BattingOrder)

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>代走メニュー押下</summary>
    Private Sub menuPR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPR4.Click, menuPR3.Click, menuPR2.Click, menuPR1.Click
        Try
            Dim item As MenuItem = DirectCast(sender, MenuItem)
            'プレイレコード変換させ、ハンドラ実行
            InputMemberChange(MasuMenuType.PinchRunner, _runnerOrderOfMenuItem(item.Index))

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>投手交代メニュー押下</summary>
    Private Sub menuPitcher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPitcher.Click
        Try
            ' The pitcher change is also passed the current batter's BattingOrder, the same value
            ' menuPH_Click uses.
            InputMemberChange(MasuMenuType.ChangePitcher, _param.PlayContext.BattingOrder)

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>野手交代メニュー押下</summary>
    Private Sub menuFielder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFielder.Click
        Try
            '打者（バッティングオーダー）
            InputMemberChange(MasuMenuType.ChangeFielder, _param.PlayContext.BattingOrder)

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

#End Region

#Region "アニメーション"

    ''' <summary>アニメーション再生</summary>
    Private Sub Animation(ByVal image As Image, ByVal frameCnt As Integer)

        ' Picture_Paint draws animeGif, and activeCnt counts the frame changes reported by
        ' OnFrameChanged.
        animeGif = image
        activeCnt = 0

        'フレームに応じOnFrameChangedイベントが飛ぶ
        ImageAnimator.Animate(image, AddressOf OnFrameChanged)
        ' Blocks the caller while still processing window messages until frameCnt frame changes
        ' have been counted; e.g. frameCnt 6 returns after the sixth OnFrameChanged call, and only
        ' then does InputBatter run.
        While (activeCnt < frameCnt)
            Application.DoEvents()
        End While
        ImageAnimator.StopAnimate(image, AddressOf OnFrameChanged)
    End Sub

    ''' <summary>フレームごとの処理</summary>
    Private Sub OnFrameChanged(ByVal o As Object, ByVal e As EventArgs)
        ' Invalidate makes Picture_Paint run, which advances the GIF frame with UpdateFrames and
        ' draws it.
        Picture.Invalidate()
        activeCnt += 1
    End Sub

    ''' <summary>イメージの高さ，幅に一致させる</summary>
    Private Sub Picture_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Picture.Paint
        ' animeGif is Nothing after a result without animation, so nothing is drawn over the
        ' control's own Image set by animAfterPlay.
        If Not IsNothing(animeGif) Then
            ImageAnimator.UpdateFrames(animeGif)
            e.Graphics.DrawImage(animeGif, 0, 0, Picture.Width - 4, Picture.Height - 4)
        End If
    End Sub

    ''' <summary>アニメーション（プレイ前処理）</summary>
    Private Sub animBeforePlay(id As ViscoStencil.BallIDs)

        ' Only Kakeen, HomeRun and InfieldFly (GIF 0, 6 frames) and Runaway (GIF 8, 10 frames)
        ' animate; every other result clears animeGif so an earlier GIF stops being painted.
        Select Case id
            Case ViscoStencil.BallIDs.Kakeen, ViscoStencil.BallIDs.HomeRun, ViscoStencil.BallIDs.InfieldFly '"カキーン"系
                Animation(_aminationGifImages(0), 6)
            Case ViscoStencil.BallIDs.Runaway '振り逃げ
                Animation(_aminationGifImages(8), 10)
            Case Else
                'アニメーション停止
                animeGif = Nothing
        End Select

    End Sub

    ''' <summary>アニメーション（プレイ後処理）</summary>
    Private Sub animAfterPlay(id As ViscoStencil.BallIDs)
        ' Shows a still picture after the input; results not listed here, such as HomeRun or
        ' Runaway, leave Picture.Image as it was. Balk and FoulAttack share image 9, and Interfere
        ' and DefInterfere share image 10.
        Select Case id
            Case ViscoStencil.BallIDs.Balk 'ボーク
                Picture.Image = _aminationGifImages(9)
            Case ViscoStencil.BallIDs.Ball
                Picture.Image = _aminationGifImages(3)
            Case ViscoStencil.BallIDs.BallIntentional
                Picture.Image = _aminationGifImages(4)
            Case ViscoStencil.BallIDs.BuntFoul
                Picture.Image = _aminationGifImages(5)
            Case ViscoStencil.BallIDs.BuntSwing
                Picture.Image = _aminationGifImages(6)
            Case ViscoStencil.BallIDs.DeadBall
                Picture.Image = _aminationGifImages(7)
            Case ViscoStencil.BallIDs.FoulAttack
                Picture.Image = _aminationGifImages(9)
            Case ViscoStencil.BallIDs.Interfere
                Picture.Image = _aminationGifImages(10)
            Case ViscoStencil.BallIDs.StrikeLooking
                Picture.Image = _aminationGifImages(1)
            Case ViscoStencil.BallIDs.StrikeSwing
                Picture.Image = _aminationGifImages(2)
            Case ViscoStencil.BallIDs.Foul
                Picture.Image = _aminationGifImages(0)
            Case ViscoStencil.BallIDs.DefInterfere
                Picture.Image = _aminationGifImages(10)
        End Select
    End Sub

#End Region

#Region "プライベートメソッド（初期化処理）"

    ''' <summary>アニメーション用gifデータ読込み</summary>
    Private Sub initGifImages()
        ' Manifest resource names are the prefix plus the file name. A name that does not match
        ' leaves the stream Nothing and loading fails, which the constructor's Catch reports. The
        ' array indexes set here must match the ones used in animBeforePlay and animAfterPlay.
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'リソースのパスを取得
        Dim resPath As String = "Solrivel.Visco.BaseballAddin."
        ' The streams are not closed, which Image.FromStream requires for as long as the image is
        ' used.
        _aminationGifImages(0) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "カキーン.gif"))
        _aminationGifImages(1) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "ストライク（見逃し）.gif"))
        _aminationGifImages(2) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "ストライク（空振り）.gif"))
        _aminationGifImages(3) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "ボール.gif"))
        _aminationGifImages(4) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "ボール（敬遠）.gif"))
        _aminationGifImages(5) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "バント失敗（ファウル）.gif"))
        _aminationGifImages(6) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "バント失敗（空振り）.gif"))
        _aminationGifImages(7) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "デッドボール.gif"))
        _aminationGifImages(8) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "振り逃げ.gif"))
        _aminationGifImages(9) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "ボーク.gif"))
        _aminationGifImages(10) = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "打撃妨害.gif"))

    End Sub

    ''' <summary>各ボタンのアイコン設定</summary>
    Private Sub initButtonIcons()

        ' img is loaded again for each button because setButtonImage_FitSize disposes the image it
        ' is given.
        Dim img As Image
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'リソースのパスを取得
        Dim resPath As String = "Solrivel.Visco.BaseballAddin."

        '見逃し三振
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "StrikeLooking.ico"))

        setButtonImage_FitSize(Button1, img)

        '空振り三振
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "StrikeSwing.ico"))
        setButtonImage_FitSize(Button2, img)

        'ファウル
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Foul.ico"))
        setButtonImage_FitSize(Button3, img)

        'ボール
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Ball.ico"))
        setButtonImage_FitSize(Button4, img)

        '敬遠
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "BallIntentional.ico"))
        setButtonImage_FitSize(Button5, img)

        'カキーン
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Kakeen.ico"))
        setButtonImage_FitSize(Button8, img)

        'ホームラン
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "HomeRun.ico"))
        setButtonImage_FitSize(Button9, img)

        'デッドボール
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "DeadBall.ico"))
        setButtonImage_FitSize(Button10, img)


        'バント失敗（空振り）
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "BuntSwing.ico"))
        setButtonImage_FitSize(Button6, img)

        'バント失敗（ファウル）
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "BuntFoul.ico"))
        setButtonImage_FitSize(Button7, img)

        '振り逃げ
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Runaway.ico"))
        setButtonImage_FitSize(Button11, img)

        'ボーク
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Balk.ico"))
        setButtonImage_FitSize(Button12, img)

        '打撃妨害
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "Interfere.ico"))
        setButtonImage_FitSize(Button13, img)

        'インフィールドフライ
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "InfieldFly.ico"))
        setButtonImage_FitSize(Button14, img)

        '反則打球
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "FoulAttack.ico"))
        setButtonImage_FitSize(Button15, img)

        '守備妨害
        img = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath & "FoulAttack.ico"))
        setButtonImage_FitSize(Button16, img)

    End Sub

    ''' <summary>画像をリサイズして設定（アンチエイリアス）</summary>
    Private Sub setButtonImage_FitSize(button As Button, img As Image)

        'アンチエイリアスをかける
        Dim size As Integer = button.Height - 9
        Dim bmp As New Bitmap(size, size)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' High-quality interpolation smooths the icon when it is scaled to the new size.
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High

        g.DrawImage(img, 0, 0, size, size)
        ' The Graphics object and the source icon are no longer needed once drawn; the button
        ' keeps only the new bitmap.
        g.Dispose()
        img.Dispose()

        button.Image = bmp
    End Sub

    ''' <summary>変数初期化</summary>
    Private Sub initVariables()

        ' Gathers the designer menu items into arrays indexed by runner slot 0 to 3, so
        ' updateMenuItem can show and label them in a loop.
        _menuAdvItems(0) = menuAdv1
        _menuAdvItems(1) = menuAdv2
        _menuAdvItems(2) = menuAdv3
        _menuAdvItems(3) = menuAdv4

        _menuOutItems(0) = menuOut1
        _menuOutItems(1) = menuOut2
        _menuOutItems(2) = menuOut3
        _menuOutItems(3) = menuOut4

        _menuPRItems(0) = menuPR1
        _menuPRItems(1) = menuPR2
        _menuPRItems(2) = menuPR3
        _menuPRItems(3) = menuPR4
    End Sub

#End Region

#Region "プライベートメソッド（ラベル処理）"

    ''' <summary>B,S,Oのカウント更新</summary>
    Public Sub updateCountLabel(counts As BallCounts)
        ' One dot per count, e.g. Ball 2 gives "B ●●" and 0 gives "B "; a negative count makes the
        ' String constructor throw.
        lblBall.Text = "B " & New String("●"c, counts.Ball)
        lblStrike.Text = "S " & New String("●"c, counts.Strike)
        lblOut.Text = "O " & New String("●"c, counts.Out)
    End Sub

    ''' <summary>ランナーの走者状態アイコンを更新</summary>
    Public Sub updateRunnerIcon(ByVal run As RunContext)
        Dim stateBit As String = ""
        With run
            Dim i As Integer
            ' Builds a three-character string from third base down to first, e.g. runners on first
            ' and third give "101", which selects "runner_state_101.png"; this gives eight
            ' possible names.
            For i = 3 To 1 Step -1
                If .ExistsRunnerOnBase(i) Then
                    stateBit = stateBit & "1"
                Else
                    stateBit = stateBit & "0"
                End If
            Next
        End With

        'アイコンセット
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'リソースのパスを取得
        Dim resPath As String = String.Format("{0}.runner_state_{1}.png", "Solrivel.Visco.BaseballAddin", stateBit)

        ' The old image is disposed only after the control holds the new one, so the control never
        ' paints a disposed image and repeated refreshes do not keep old bitmaps.
        Dim oldImage As Image = picRunner.Image
        picRunner.Image = System.Drawing.Image.FromStream(myAssembly.GetManifestResourceStream(resPath))
        If oldImage IsNot Nothing Then oldImage.Dispose()


    End Sub

    ''' <summary>メニュー項目を更新する（ランナーいる場合は更新ランナー名を設定する）</summary>
    Public Sub updateMenuItem(ByVal run As RunContext)

        Dim runnerName As String
        Dim index As Integer
        Dim battingOrder As Integer
        Dim bosList As List(Of Integer)

        ' Rebuilt on every refresh, so list position n always matches menu slot n as labelled
        ' below.
        _runnerOrderOfMenuItem = New List(Of Integer)

        'メニュー項目を全て非表示にする
        For i As Integer = 0 To 3
            _menuAdvItems(i).Visible = False
            _menuOutItems(i).Visible = False
            _menuPRItems(i).Visible = False
        Next

        index = 0 'インデックス値の初期化
        'ベースの数分ループ
        For i As Integer = 3 To 1 Step -1
            bosList = run.GetBattingOrdersOnBase(i) 'ベースに居る打者
            For Each battingOrder In bosList
                If bosList.Count = 1 Then
                    runnerName = String.Format("{0}", Constants.RUNNER_LABELS(i - 1))
                Else
                    runnerName = String.Format("{0}({1})", Constants.RUNNER_LABELS(i - 1), battingOrder)
                End If

                _menuAdvItems(index).Visible = True
                _menuOutItems(index).Visible = True
                _menuPRItems(index).Visible = True

                _menuAdvItems(index).Text = runnerName
                _menuOutItems(index).Text = runnerName
                _menuPRItems(index).Text = runnerName

                index += 1

                'メニューとランナーを突合させるリストに新たに追加
                _runnerOrderOfMenuItem.Add(battingOrder)
            Next
        Next

    End Sub

    ''' <summary>各メニュー項目の有効/無効を設定</summary>
    Public Sub updateMenuEnabled(ByVal run As RunContext)

        ' The parent menus are disabled when no runner is on base, so their child items cannot be
        ' reached whatever their Visible state.
        Dim enabledMenuRunner As Boolean = run.ExistsRunner

        '進塁
        menuRunnerAdv.Enabled = enabledMenuRunner

        'アウト
        menuRunnerOut.Enabled = enabledMenuRunner

        '代走
        menuPinchRunner.Enabled = enabledMenuRunner

    End Sub

    ''' <summary>イニングラベルの設定</summary>
    Public Sub updateInningLabel(ByVal context As PlayContext)

        ' E.g. TimesOfInning 7 gives "7回" followed by TopOrBottomString; the score shows Scores(0)
        ' and then Scores(1).
        lblInning.Text = String.Format("{0}回{1}", context.HalfInning.TimesOfInning, context.HalfInning.TopOrBottomString)
        lblScores.Text = String.Format("{0} - {1}", context.Scores(0), context.Scores(1))

    End Sub

#End Region

#Region "プライベートメソッド（入力処理）"

    ''' <summary>バッティング結果を入力し適用する</summary>
    Private Sub InputBatter(ballId As ViscoStencil.BallIDs)
        ' Each input builds a new InputController over the same PlayContext; only batting input
        ' also receives ReplacePlayRecors.
        Dim controller = New InputController(_param.PlayContext)
        setInputResult(controller.InputBatter(ballId, _param.ReplacePlayRecors))
    End Sub

    ''' <summary>ベース上のランナー進塁を入力する</summary>
    Private Sub InputRunnerAdvance(order As Integer)
        Dim controller = New InputController(_param.PlayContext)
        setInputResult(controller.InputRunnerAdvance(order))
    End Sub

    ''' <summary>ベース上のランナーアウトを入力する</summary>
    Private Sub InputRunnerOut(order As Integer)
        Dim controller = New InputController(_param.PlayContext)
        setInputResult(controller.InputRunnerOut(order))
    End Sub

    ''' <summary>選手交代ダイアログを呼ぶ</summary>
    ''' <param name="menuID">メニューID</param>
    ''' <param name="order">対象打順</param>
    Private Sub InputMemberChange(menuID As MasuMenuType, order As Integer)
        Dim controller = New InputController(_param.PlayContext)
        Dim memberChange As PlayRecord
        ' A Nothing result is treated as a cancel, so neither MemberChangedAction nor PlayAction
        ' runs.
        memberChange = controller.InputMemberChange(order, menuID, _param.PlayerFormSetting, 0)

        'キャンセル以外の場合
        If Not memberChange Is Nothing Then
            ' MemberChangedAction is invoked before setInputResult, so its handler sees the change
            ' before PlayAction does.
            If Not MemberChangedAction Is Nothing Then
                MemberChangedAction.Invoke(Me)
            End If
            setInputResult(memberChange)
        End If
    End Sub

    ''' <summary>プレイレコードをセットし進行</summary>
    Private Sub setInputResult(record As PlayRecord)
        ' A Nothing record is ignored, so the previous _records stays and no play step runs.
        If Not record Is Nothing Then
            _records = New List(Of PlayRecord)
            _records.Add(record)
            play()
        End If
    End Sub

    Private Sub setInputResult(records As List(Of PlayRecord))
        ' _records is replaced even when the list is empty, which leaves PlayRecords empty with no
        ' play step; a Nothing list makes Count throw, and the click handler reports it.
        _records = records
        If _records.Count > 0 Then play()
    End Sub

    ''' <summary>プレイを進行する</summary>
    Private Sub play()
        ' Without PlayAction, setting DialogResult closes a form shown with ShowDialog; with
        ' PlayAction the form stays open for further input.
        If PlayAction Is Nothing Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            PlayAction.Invoke(Me)
        End If
    End Sub

#End Region

#Region "フィールド"

    ''' <summary>
    ''' The GIF currently painted by Picture_Paint; Nothing when no animation should be drawn.
    ''' </summary>
    Private animeGif As Image

    ''' <summary>
    ''' Number of frame changes seen since Animation started; it ends the wait loop.
    ''' </summary>
    Private activeCnt As Integer

    '各打撃結果に合わせて再生するアニメーションリスト
    Private _aminationGifImages(10) As Image

#End Region

End Class
