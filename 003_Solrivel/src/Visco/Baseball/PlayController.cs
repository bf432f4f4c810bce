/*
 * Applies one pitch or play record at a time to a game context that persists between calls, and
 * reports what that record changed. Play validates the record, then Operate dispatches it to one
 * handler per record type. The handlers update the count, bases, outs and the earned-run
 * bookkeeping held in the context. The counting helpers change player, team or half-inning stats
 * and also append a change entry. Drawing helpers append display instructions to the same result.
 * The context carries over from call to call, but Play builds a new result each time, so every
 * handler needs Play to have created that result first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Solrivel.Foundation;
namespace Solrivel.Visco.Baseball {
    /// <summary>
    /// Play系クラス（操作用ツール）の最上位クラスで、Playコントローラーとも呼ばれます。
    /// 投球結果を一つ受け取り、その投球結果を元に各人物成績の加算や
    /// アップデートを行います。
    /// 投球結果を元に各人物成績を加算する、というような投球結果を操作するメソッドを
    /// 持ちます。Playメソッドは戻り値として、PlayResultを返します。
    /// </summary>
    [SolrivelLicenseProvider(typeof(SolrivelLicenseProvider))]
    public class PlayController
    {
        /// <summary>
        /// 選手交代により無効な守備位置の重複が発生した場合にtrueとなります。
        /// </summary>
        public bool HasMemberChangeError { get; set; }

        /// <summary>
        /// ポストマッチアプリ:試合記録修正画面から呼ばれる場合はtrueにしてください。
        /// </summary>
        public bool ExcludeTieBreakToTotal { get; set; }


        /// <summary>
        /// Game state supplied by the caller and changed in place by every handler. Nothing here
        /// copies it, so outs, bases, counts and earned-run data carry over to the next Play call.
        /// </summary>
        private PlayContext _context;
        /// <summary>
        /// Replaced at the start of each Play call. Every Draw and CountUp helper appends to it, so
        /// calling Operate or those helpers before the first Play throws on null. Calling them
        /// after a Play appends to the result that call already returned.
        /// </summary>
        private PlayResult _result;

        /// <summary>
        /// インスタンスを生成します。試合の初期化とは別のタイミングで、外部から状況コンテキストを
        /// ライブラリ外部から渡します。
        /// </summary>
        /// <param name="context">状況コンテキスト</param>
        public PlayController(PlayContext context)
        {
          // The license check runs before the context is stored. If it throws, construction fails.
          SolrivelLicenseManager.Validate(typeof(PlayController), this);
          this._context = context;
        }

        /// <summary>
        /// 投球結果をバリデートし、問題がなければ投球を操作し、PlayResultに操作の結果をセットして返します。
        /// </summary>
        /// <param name="record">投球結果データ</param>
        /// <returns>投球結果操作・バリデートの結果</returns>
        public PlayResult Play(PlayRecord record)
        {
            // Each call starts from an empty result, so drawings and stats changes from earlier
            // calls never mix into this one.
            _result = new PlayResult();

            try
            {                
                // When IsValid reports false, the method returns before Operate, so an invalid
                // record changes neither the context nor the play kinds.
                _result.Variances = Validate(record);
                if (!_result.IsValid)
                {
                    return _result;
                }

                this.Operate(record);
                // Shifts the play kind set during Operate into PreviousPlayKind for the next
                // record. Example: two runners move on one wild pitch as two Advance records. The
                // first counts Boutou and sets WildPitch, which lands here in PreviousPlayKind, so
                // the second record skips the count.
                this._context.PreviousPlayKind = this._context.CurrentPlayKind;
                this._context.CurrentPlayKind = PlayKind.Other;
            }
            catch
            {
                // Any exception in validation or a handler ends up here. Only the result lists are
                // emptied; changes already made to the context and to player stats stay, and the
                // play-kind shift is skipped.
                _result.IsSystemError = true;
                _result.Drawings.Clear();
                _result.StatsChanges.Clear();
            }

            return _result;
        }

        /// <summary>
        /// 投球結果データを指定して、投球を進めます。
        /// </summary>
        /// <param name="record">投球結果データ</param>
        public void Operate(PlayRecord record)
        {
            // Must run before the handler because it records the out count that OperateAfter
            // compares against.
            this.OperateBefore(record);

            // A record type with no branch here still passes through OperateBefore and
            // OperateAfter and changes nothing else.
            if (record.Type == PlayRecordType.StrikeLooking
                || record.Type == PlayRecordType.StrikeSwing
                || record.Type == PlayRecordType.BuntFoul
                || record.Type == PlayRecordType.BuntSwing) {                
                // The four strike-like types share one handler; the type is passed on only to pick
                // the drawing and the mark.
                OperateStrike(record.Type);
            }
            else if (record.Type == PlayRecordType.Foul) {                
                OperateFoul();
            }
            else if (record.Type == PlayRecordType.Ball
                || record.Type == PlayRecordType.BallIntentional)
            {                
                // The as-cast gives null when the record's class does not match its Type. The
                // member access then throws, and Play reports that as a system error.
                var pr = record as PlayRecordBall;
                OperateBall(pr.Type, pr.IsEarnedRun);
            }
            else if (record.Type == PlayRecordType.DeadBall) {
                var pr = record as PlayRecordDeadBall;
                OperateDeadball(pr.IsEarnedRun);
            }
            else if (record.Type == PlayRecordType.Interfere) {
                var pr = record as PlayRecordInterfere;
                OperateInterfare(pr.IsEarnedRun);
            }
            else if (record.Type == PlayRecordType.FoulAttack) {                
                OperateFoulAttack();
            }
            else if (record.Type == PlayRecordType.MissOrder) {                
                OperateMissOrder();
            }
            else if (record.Type == PlayRecordType.Balk) {
                var pr = record as PlayRecordBalk;
                OperateBalk(pr.IsEarnedRun);
            }
            else if (record.Type == PlayRecordType.Runaway) {                
                // From here on the cast record is passed straight through, so a mismatched class
                // reaches the handler as null.
                OperateRunaway(record as PlayRecordRunaway);
            }
            else if (record.Type == PlayRecordType.DefInterfere) {                
                OperateDefInterfere(record as PlayRecordDefInterfere);
            }
            else if (record.Type == PlayRecordType.Kakeen2) {                
                OperateKakeen2(record as PlayRecordKakeen2);
            }
            else if (record.Type == PlayRecordType.Advance) {                
                OperateAdvance(record as PlayRecordAdvance);
            }
            else if (record.Type == PlayRecordType.Out) {                
                OperateOut(record as PlayRecordOut);
            }
            else if (record.Type == PlayRecordType.MemberChange) {                
                OperateMemberChange(record as PlayRecordMemberChange);
            }
            else if (record.Type == PlayRecordType.Tiebreak) {                
                OperateTieBreak(record as PlayRecordTiebreak);
            }
            else if (record.Type == PlayRecordType.GameSet) {                
                OperateGameSet(record as PlayRecordGameSet);
            }

            // Runs after every handler, including the ones that add no outs.
            OperateAfter();
        }

        public void OperateBefore(PlayRecord record) {
            // Snapshot of the outs before this record, read only by OperateAfter.
            _context.BeforeOperateOutCount = _context.Out;

            // Every record except member changes and tiebreak setup sets Siai to 1 for the
            // fielders at positions 1 to 9. SetFieldingStats adds no change entry for a fielder
            // already at 1.
            if (record.Type != PlayRecordType.MemberChange
                && record.Type != PlayRecordType.Tiebreak
                )
            {
                for (int position = 1; position <= 9; position++)
                {
                    this.SetFieldingStats(StatsKey.Siai,
                        this._context.Fielder(position), 1);
                }
            }
        }

        public void OperateAfter()
        {
            // Fires only on the record that crosses from at most two outs to three or more.
            // Example: 2 outs before and 3 after calls ThreeOuts once; a later record that starts
            // at 3 does not.
            if (_context.BeforeOperateOutCount <= 2 && _context.Out >= 3) {
                ThreeOuts();
            }
        }


        public void OperateStrike(PlayRecordType type)
        {
            // The pitcher gets BallCount on every strike. The strike is incremented before
            // drawing, so the drawing shows the new count.
            this.CountUpPitchingStats(StatsKey.BallCount);
            IncrementStrike();

            DrawBallCount(type, this._context.Strike, null);
            // BatterOut must come before MoveNext: BatterOut draws the out under the current
            // BattingOrder, and MoveNext then advances the order and resets the count.
            if (this._context.Strike == 3)    // 奪三振
            {
                this.CountUpBattingStats(StatsKey.Sansin);
                this.CountUpPitchingStats(StatsKey.Sansin);
                this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);
                this.CountUpFieldingStats(StatsKey.Sisatu,
                    this._context.Catcher);

                this.countUpDasuu();

                // A third strike on BuntFoul is marked BuntFailure; StrikeLooking, StrikeSwing and
                // BuntSwing are all marked StruckOut.
                this.DrawScoreMark(
                    type == PlayRecordType.BuntFoul ? PlayMarkId.BuntFailure : PlayMarkId.StruckOut,
                    DrawingPosition.First);

                this.BatterOut();
                this.MoveNext();
                // Set after MoveNext. Play moves it to PreviousPlayKind, where operateOutProc
                // reads it on the next record to draw a double play for a steal or pickoff out.
                this._context.CurrentPlayKind = PlayKind.StruckOut;
            }
        }

        public void OperateFoul()
        {
            this.CountUpPitchingStats(StatsKey.BallCount);
            // A foul adds a strike only below two strikes. Example: at 2 strikes the count stays 2
            // and the drawing gets a null strike, so this path can never make a third strike.
            if (this._context.Strike < 2)
            {
                this.IncrementStrike();
                DrawBallCount(PlayRecordType.Foul, this._context.Strike, null);
            }
            else {
                DrawBallCount(PlayRecordType.Foul, null, null);
            }
        }

        public void OperateBall(PlayRecordType ballType, bool? isEarnedRun)
        {
            this.CountUpPitchingStats(StatsKey.BallCount);
            // The ball is incremented first, so the drawing and the check below both see the new
            // count.
            this.IncrementBall();
            DrawBallCount(ballType, null, this._context.Ball);

            if (this._context.Ball == 4)    // フォアボール
            {
                this.CountUpBattingStats(StatsKey.FourBall);
                this.CountUpPitchingStats(StatsKey.FourBall);

                // A plain ball and an intentional ball get different marks. The intentional one
                // also adds KoiFourBall to the batter, which CountUpBattingStats passes to no team
                // total.
                if (ballType == PlayRecordType.Ball)
                {
                    this.DrawScoreMark(PlayMarkId.FourBall, DrawingPosition.First);
                }
                else if (ballType == PlayRecordType.BallIntentional) {
                    this.DrawScoreMark(PlayMarkId.Keien, DrawingPosition.First);
                    this.CountUpBattingStats(StatsKey.KoiFourBall);
                }

                // isFourBall lets updateEarnedRunContext charge a held PitcherInTheHole for this
                // batter.
                this.PushAdvance(isEarnedRun, isFourBall: true, isErrAdvance: false);
                this.MoveNext();
            }
        }

        public void OperateDeadball(bool? isEarnedRun)
        {
            // Unlike OperateBall, this makes no ball-count drawing and does not touch Ball; the
            // plate appearance ends at once.
            this.DrawScoreMark(PlayMarkId.DeadBall, DrawingPosition.First);
            this.CountUpPitchingStats(StatsKey.BallCount);

            this.CountUpBattingStats(StatsKey.DeadBall);
            this.CountUpPitchingStats(StatsKey.DeadBall);

            this.PushAdvance(isEarnedRun, isFourBall: false, isErrAdvance: false);
            this.MoveNext();
        }

        public void OperateInterfare(bool? isEarnedRun)
        {
            this.DrawScoreMark(PlayMarkId.Interfere, DrawingPosition.First);
            this.CountUpPitchingStats(StatsKey.BallCount);

            // The catcher is charged a Sissaku, which also counts in the half-inning and team
            // totals.
            this.CountUpFieldingStats(StatsKey.Sissaku,
                this._context.Catcher);

            // isErrAdvance reaches only the runners that PushAdvance moves. A run forced home here
            // is unearned unless an explicit isEarnedRun says otherwise; the batter's own advance
            // does not carry the flag.
            this.PushAdvance(isEarnedRun, isFourBall: false, isErrAdvance: true);
            this.MoveNext();
        }

        public void OperateFoulAttack()
        {
            // No ball-count drawing is made; the out goes to the catcher as Sisatu and the
            // batter's Dasuu is counted.
            this.DrawScoreMark(PlayMarkId.FoulAttack, DrawingPosition.First);

            this.CountUpPitchingStats(StatsKey.BallCount);
            this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);
            this.CountUpFieldingStats(StatsKey.Sisatu,
                this._context.Catcher);

            this.countUpDasuu();

            this.BatterOut();
            this.MoveNext();
        }

        public void OperateMissOrder()
        {
            // Unlike the other batter-out handlers, this one counts no BallCount for the pitcher.
            this.DrawScoreMark(PlayMarkId.MissOrder, DrawingPosition.First);

            this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);
            this.CountUpFieldingStats(StatsKey.Sisatu,
                this._context.Catcher);

            this.countUpDasuu();

            this.BatterOut();
            this.MoveNext();
        }

        public void OperateBalk(bool? isEarnedRun)
        {
            // With nobody on base the balk is treated as an ordinary ball, so it can still end in
            // a four-ball push.
            if (this._run.ExistsRunner)
            {
                this.CountUpPitchingStats(StatsKey.Balk);
                this.BalkAdvance(isEarnedRun);
            }
            else {
                this.OperateBall(PlayRecordType.Ball, isEarnedRun);
            }
        }

        public void OperateRunaway(PlayRecordRunaway prm)
        {
            // The batter is charged Sansin and Dasuu whether he ends up safe or out; only the proc
            // step below depends on the result.
            this.DrawRunawayResult(prm);

            this.CountUpPitchingStats(StatsKey.BallCount);
            this.DrawScoreMark(PlayMarkId.StrikeSwing, DrawingPosition.BallCount);
            // Runs before MoveNext, so Batter still refers to the batter of this plate appearance
            // when he is advanced or put out.
            this.operateRunawayProc(prm);

            this.CountUpBattingStats(StatsKey.Sansin);
            this.CountUpPitchingStats(StatsKey.Sansin);
            this.countUpDasuu();

            this.MoveNext();
        }

        /// <summary>
        /// Safe with a reason other than WildPitch or PassBall advances nobody, and a Result
        /// outside Safe and Out does nothing here.
        /// </summary>
        private void operateRunawayProc(PlayRecordRunaway prm)
        {
            switch (prm.Result)
            {
                case PlayRecordRunaway.ResultKind.Safe:
                    switch (prm.Reason)
                    {
                        case PlayRecordRunaway.ReasonKind.WildPitch:
                            this.CountUpPitchingStats(StatsKey.Boutou);
                            // Moves the batter from base 0 to first as WildPitchRunaway; that type
                            // adds no out chance in updateEarnedRunContext.
                            AddAdvance(runner: this._context.Batter,
                                advType: AdvanceType.WildPitchRunaway, advNum: 1);
                            break;

                        case PlayRecordRunaway.ReasonKind.PassBall:
                            this.CountUpFieldingStats(StatsKey.Hoitu,
                                this._context.Catcher);
                            // PassBallRunaway makes updateEarnedRunContext give the batter-runner
                            // an out chance, so a later run by him is unearned under isEarnedRun.
                            AddAdvance(runner: this._context.Batter,
                                advType: AdvanceType.PassBallRunaway, advNum: 1);
                            break;
                    }
                    break;

                case PlayRecordRunaway.ResultKind.Out:
                    this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);

                    // BallFlow decides which fielder gets Sisatu and which get Hosatu.
                    this.countupSisatuHosatu(prm.BallFlow);

                    this.BatterOut();
                    break;
            }
        }

        public void OperateDefInterfere(PlayRecordDefInterfere prm)
        {
            this.DrawDefInterfere(prm);

            this.CountUpPitchingStats(StatsKey.BallCount);
            this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);
            // FieldPlayer is cast to a position number, and the player at that position gets the
            // Sisatu.
            this.CountUpFieldingStats(StatsKey.Sisatu,
                this._context.Fielder((int)prm.FieldPlayer));
            this.countUpDasuu();

            this.BatterOut();
            this.MoveNext();
        }

        public void OperateKakeen2(PlayRecordKakeen2 prm)
        {
            this.CountUpPitchingStats(StatsKey.BallCount);

            // A foul error keeps the same batter at the plate: there is no MoveNext, and BallCount
            // and the strike are the only count changes. Example: at 1 strike the count goes to 2;
            // at 2 strikes it stays 2.
            if (prm.Result==KakeenResult.FoulError)
            {
                this.DrawBallCountFoulError(prm);

                //ファールエラーはツーナッシングでも投球回数であり
                //打者の打席が終了する訳ではないので、ストライクは加算される
                if (this._context.Strike < 2)
                {
                    this.IncrementStrike();
                }

                // Only the first foul error in a plate appearance adds an out chance. BatterOut
                // clears the flag and takes the chance off again; a batter who reaches base
                // keeps it as his runner's out chance.
                if (!this._earnedRun.FoulErrorFlag)
                {
                    this._earnedRun.FoulErrorFlag = true;
                    this._earnedRun.NumOfOutChance++;
                }

                // The fielder at the first entry of Flow is charged the Sissaku.
                this.CountUpFieldingStats(StatsKey.Sissaku,
                    this._context.Fielder(prm.Flow[0]));

            }
            else {
                // Drawn before the proc so that the batting-result drawing comes before the
                // advance, out and double-play drawings the proc adds.
                this.DrawBattingResult(prm);
                this.operateKakeenProc(prm);

                this.MoveNext();
            }
        }

        private void operateKakeenProc(PlayRecordKakeen2 prm)
        {
            int advNum;
            AdvanceType advType;

            // Batting stats are counted here, before any runner moves, so the scoring-position
            // check inside sees the bases as they were at the pitch.
            this.operateKakeenProc_parseResult(prm, out advNum, out advType);
            // For Honruida_ExtraAdv only the stats are taken. The movement comes later in an
            // Advance record, and IsHomeRunning stays set until then.
            if (prm.Result==KakeenResult.Honruida_ExtraAdv) { return; }

            List<RunnerPinchFlow> outRpfs;
            // Builds the outs of this play, including a virtual entry for the batter when he is
            // out or reached on a Sissaku.
            this.operateKakeenProc_parseOutFlow(prm, advNum, out outRpfs);
            // Must run before the pinch-flow step, which clears bases through RunnerOut; the
            // double-play logic reads runner positions by base.
            this.operateKakeenProc_doublePlay(prm, outRpfs);

            bool selectDefense, batterOut;
            this.operateKakeenProc_pinchFlow(prm, outRpfs,
                out selectDefense, out batterOut);

            // Example: a Sissaku result has advNum 1 and sets setOutChance, so the batter reaches
            // first with an out chance. selectDefense does the same when a runner with an out
            // chance was put out cleanly.
            if (advNum > 0)
            {
                bool setOutChance = false;
                if (prm.Result == KakeenResult.Sissaku)
                {
                    setOutChance = true;
                }

                AddAdvance(this._context.Batter, advType, noDaten: false,
                    advNum: advNum, isEarnedRun: prm.IsEarnedRun,
                    selectDefense: selectDefense, setOutChance: setOutChance);
            }
            else {
                // Zero advance without an out, such as a batter whose virtual out was dropped
                // after three outs, is drawn only as the batter leaving.
                if (!batterOut)
                {
                    BatterLeave();
                }
            }
        }

        private void operateKakeenProc_parseResult(PlayRecordKakeen2 prm,
            out int advNum, out AdvanceType advType)
        {
            // Defaults stay for Out, Foul and any unlisted result: no advance and no Anda.
            advNum = 0;
            advType = AdvanceType.NotAnda;
            switch (prm.Result)
            {
                case KakeenResult.Itiruida:
                case KakeenResult.NaiyaAnda:
                case KakeenResult.BuntHit:
                    // Each of these three results advances the batter one base and counts as Anda.
                    advNum = 1;
                    advType = AdvanceType.Anda;
                    break;

                case KakeenResult.Niruida:
                    advNum = 2;
                    advType = AdvanceType.Anda;
                    // Extra-base results add their own key here, and Anda and Ruida are added
                    // below.
                    this.CountUpBattingStats(StatsKey.Niruida);
                    break;

                case KakeenResult.Sanruida:
                    advNum = 3;
                    advType = AdvanceType.Anda;
                    this.CountUpBattingStats(StatsKey.Sanruida);
                    break;

                case KakeenResult.Honruida:
                case KakeenResult.Honruida_ExtraAdv:
                    // Both home-run kinds count the same stats; only the ExtraAdv variant leaves
                    // IsHomeRunning true.
                    advNum = 4;
                    advType = AdvanceType.Anda;
                    this.CountUpBattingStats(StatsKey.Honruida);
                    this.CountUpPitchingStats(StatsKey.Honruida);

                    // Honruida_ExtraAdvがOperateAdvanceに届いた時のため、
                    // この場合はOperateKakeen2で True にして、OperateAdvanceで False にしている。
                    this._context.IsHomeRunning = prm.Result == KakeenResult.Honruida_ExtraAdv;
                    break;

                case KakeenResult.Yasen:
                case KakeenResult.Safe:
                case KakeenResult.GidaSippai:
                    // The batter reaches first but advType stays NotAnda, so none of the Anda
                    // stats below are counted.
                    advNum = 1;
                    break;

                case KakeenResult.Sissaku:
                    advNum = 1;

                    if (prm.ReturnFlow[0] == 0)  // 返球ヌルの場合(打者エラー)
                    {
                        // BatterPinchFlow carries its own error index, so countupSisatuHosatu
                        // charges that fielder the Sissaku and gives Hosatu to the distinct
                        // fielders before the end of the flow.
                        var pinchFlow = prm.BatterPinchFlow;
                        this.countupSisatuHosatu(pinchFlow.PinchFlow.ToList(),
                            pinchFlow.ErrorFlowIndex);
                    }
                    else {
                        if (prm.ReturnFlow[1] == 0) {  // 返球がアウトの場合
                            this.CountUpFieldingStats(StatsKey.Sissaku,
                                this._context.Fielder(prm.ReturnFlow[0]));
                        }
                        else if (prm.ErrorFlow == 0)  // 返球エラー、しかし1アウト取れる
                        {
                            this.CountUpFieldingStats(StatsKey.Sissaku,
                                this._context.Fielder(prm.ReturnFlow[0]));
                        }
                        else {
                            // Example: ReturnFlow {6, 3} with ErrorFlow 1 gives fielder 6 Hosatu
                            // and fielder 3 the Sissaku.
                            this.CountUpFieldingStats(StatsKey.Hosatu,
                                this._context.Fielder(prm.ReturnFlow[0]));
                            this.CountUpFieldingStats(StatsKey.Sissaku,
                                this._context.Fielder(prm.ReturnFlow[1]));
                        }
                    }
                    break;

                case KakeenResult.Gida:
                    // advNum stays 0, so the batter is handled as out through the virtual entry
                    // built in parseOutFlow.
                    this.CountUpBattingStats(StatsKey.Gida);
                    this.CountUpPitchingStats(StatsKey.Gida);
                    break;

                case KakeenResult.Gihi:
                    this.CountUpBattingStats(StatsKey.Gihi);
                    this.CountUpPitchingStats(StatsKey.Gihi);
                    break;

                case KakeenResult.Out:
                case KakeenResult.Foul:
                default:
                    break;
            }

            // Dasuu is skipped for Gida, Gihi and any play flagged IsGidaGarami. The latter
            // instead adds Gida to both batter and pitcher.
            if (prm.Result != KakeenResult.Gida
                && prm.Result != KakeenResult.Gihi
                && !prm.IsGidaGarami)
            {
                this.countUpDasuu();
            }
            if (prm.IsGidaGarami)
            {
                this.CountUpBattingStats(StatsKey.Gida);
                this.CountUpPitchingStats(StatsKey.Gida);
            }

            // Ruida grows by the bases of the hit. Example: Sanruida adds Anda 1 and Ruida 3 to
            // the batter and Hianda 1 to the pitcher.
            if (advType == AdvanceType.Anda)
            {
                this.CountUpBattingStats(StatsKey.Anda);
                this.CountUpPitchingStats(StatsKey.Hianda);
                if (this._run.IsRunnersInScoringPosition)
                {
                    this.CountUpBattingStats(StatsKey.TokutenkenAnda);
                }

                this.CountUpBattingStats(StatsKey.Ruida, count: advNum);
            }
        }

        private void operateKakeenProc_parseOutFlow(PlayRecordKakeen2 prm,
            int advNum, out List<RunnerPinchFlow> outRpfs)
        {
            // Out entries are collected while a local counter starting at the current outs stays
            // below 3. Entries beyond the third out are dropped.
            outRpfs = new List<RunnerPinchFlow>();
            int outs = this._context.Out;

            // With a return throw, the runner entries come before the batter's entry; without one
            // they come after it.
            if (prm.Pass > 0 && prm.ReturnFlow[0] > 0)
            {
                foreach (var rpf in prm.RunnerPinchFlows)
                {
                    if (outs < 3)        // スリーアウト後は仮想アウトは速報へ兼ね書かない
                    {
                        outRpfs.Add(rpf);
                        outs++;
                    }
                }
            }

            // Zero advance means the batter is out. A Sissaku batter also gets an entry, carrying
            // the error, but that entry does not raise the counter.
            if (advNum == 0 || prm.Result == KakeenResult.Sissaku)
            {
                if (outs < 3)        // スリーアウト後は仮想アウトは速報へ兼ね書かない
                {
                    var flow = new List<int>();
                    // With no return throw the batter's flow is the fielding flow itself;
                    // otherwise it is the return throw.
                    if (prm.ReturnFlow[0] == 0)
                    {
                        flow = prm.Flow;
                    }
                    else
                    {
                        flow = new List<int>(prm.ReturnFlow);
                        // Example: ReturnFlow {6, 0} becomes {6}, so only fielder 6 is on the
                        // flow.
                        if (flow[1] == 0)
                        {
                            flow.RemoveAt(1);
                        }
                    }

                    var virRpf = new RunnerPinchFlow();
                    virRpf.Runner = -1;
                    virRpf.PinchFlow = PlayerHelper.FlowToFieldPlayers(flow);
                    // ErrorFlow picks the erring fielder relative to the last flow index. Example:
                    // if LastFlowIndex is 1, ErrorFlow 0 marks index 0 and ErrorFlow 1 marks index
                    // 1; any other value marks a clean out.
                    if (prm.ErrorFlow == 0)
                    {
                        virRpf.ErrorFlowIndex = virRpf.LastFlowIndex - 1;
                    }
                    else if (prm.ErrorFlow == 1)
                    {
                        virRpf.ErrorFlowIndex = virRpf.LastFlowIndex - 0;
                    }
                    else
                    {
                        virRpf.ErrorFlowIndex = -1;
                    }

                    outRpfs.Add(virRpf);
                    if (prm.Result != KakeenResult.Sissaku) { outs++; }
                }
            }

            if (prm.Pass > 0 && prm.ReturnFlow[0] == 0)
            {
                foreach (var rpf in prm.RunnerPinchFlows)
                {
                    if (outs < 3)        // スリーアウト後は仮想アウトは速報へ兼ね書かない
                    {
                        outRpfs.Add(rpf);
                        outs++;
                    }
                }
            }
        }

        private void operateKakeenProc_doublePlay(PlayRecordKakeen2 prm, List<RunnerPinchFlow> outRpfs)
        {
            // Looks for the first run of at least two consecutive clean outs. An error entry ends
            // the search if two are already collected, or otherwise starts it over.
            var tmpOutRpfs = new List<RunnerPinchFlow>();
            var battingOrders = new List<int>();
            foreach (var rpf in outRpfs)
            {
                if (rpf.ErrorFlowIndex == -1)
                {
                    tmpOutRpfs.Add(rpf);
                    if (rpf.NumOfBase == 0)
                    {
                        // A base of 0 is the batter, whose order is the current BattingOrder;
                        // runners are looked up by the base they are on.
                        battingOrders.Add(_context.BattingOrder);
                    }
                    else
                    {
                        battingOrders.Add(this._run.GetBattingOrderOnBase(rpf.NumOfBase).Value);
                    }
                }
                else
                {
                    // Example: clean, error, clean, clean: the first clean entry is discarded at
                    // the error, and the last two form the double play.
                    if (battingOrders.Count >= 2)
                    {
                        break;
                    }
                    else
                    {
                        tmpOutRpfs.Clear();
                        battingOrders.Clear();
                    }
                }
            }
            if (battingOrders.Count >= 2)
            {
                this.DrawDoublePlay(battingOrders);
            }

            // Both lists are filled and cleared together, so this is the same test as above.
            // Sankaninzuu goes once to each distinct fielder across the collected flows, with NONE
            // skipped.
            if (tmpOutRpfs.Count >= 2)
            {
                this.CountUpTeamFieldingStats(StatsKey.Heisatu);

                var countedFielders = new HashSet<FieldPlayer>();
                foreach (var rpf in tmpOutRpfs)
                {
                    foreach (var flow in rpf.PinchFlow)
                    {
                        if (!countedFielders.Contains(flow)
                            && flow != FieldPlayer.NONE)
                        {
                            this.CountUpFieldingStats(StatsKey.Sankaninzuu,
                                this._context.Fielder((int)flow));
                            countedFielders.Add(flow);
                        }
                    }
                }

                // A double play also removes the front entry of the EarnedPitchers queue.
                if (this._earnedRun.EarnedPitchers.Count > 0)
                {
                    this._earnedRun.EarnedPitchers.RemoveAt(0);
                }
            }

            // Heisatuda goes to the batter only when the first two entries are clean outs on a
            // grounder, where the second may instead err at its own last flow index.
            if (outRpfs.Count >= 2)
            {
                if (outRpfs[0].ErrorFlowIndex == -1)
                {
                    if (outRpfs[1].ErrorFlowIndex == -1 
                        || (outRpfs[1].ErrorFlowIndex ==
                        this.getLastFlowIndex(outRpfs[1].PinchFlow.ToList())))
                    {
                        if (prm.BallLine == BallLineType.Grounder)
                        {
                            bool isDoubleTriplePlay = true;
                            foreach (var outRpf in outRpfs)
                            {
                                // Each out at second needs a runner on first, and each out at
                                // third needs runners on first and second. Example: an out of the
                                // runner on second with first empty blocks Heisatuda.
                                switch (outRpf.NumOfBase)
                                {
                                    case 2:
                                        if (this._context.RunnersByBase(1).Count == 0)
                                        {
                                            isDoubleTriplePlay = false;
                                        }
                                        break;

                                    case 3:
                                        if ((this._context.RunnersByBase(1).Count == 0)
                                            || (this._context.RunnersByBase(2).Count == 0))
                                        {
                                            isDoubleTriplePlay = false;
                                        }
                                        break;
                                }
                            }

                            if (isDoubleTriplePlay)
                            {
                                this.CountUpBattingStats(StatsKey.Heisatuda);
                            }
                        }
                    }
                }
            }
        }

        private void operateKakeenProc_pinchFlow(PlayRecordKakeen2 prm, List<RunnerPinchFlow> outRpfs,
            out bool selectDefense, out bool batterOut)
        {
            // Applies every collected out and error entry: outs are applied here, error entries
            // advance the runner, and the two flags go back to operateKakeenProc for the batter's
            // advance.
            selectDefense = false;
            batterOut = false;

            foreach (var rpf in outRpfs)
            {
                if (rpf.NumOfBase > 0)
                {
                    // Read before this loop puts anyone out, since RunnerOut clears the base and
                    // First would find no runner.
                    var runner = this._context.RunnersByBase(rpf.NumOfBase).First();
                    if (this._earnedRun.HasRunnerOutChance(runner.Order)
                        && rpf.ErrorFlowIndex == -1)
                    {
                        selectDefense = true;
                    }
                }

                if (rpf.ErrorFlowIndex == -1)
                {
                    this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);

                    if (rpf.NumOfBase == 0)
                    {
                        // Padding with NONE lets getLastFlowIndex stop at the first unused slot,
                        // so fielders are counted only up to the real end of the flow.
                        var flows = new List<FieldPlayer>() {
                            FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE, 
                            FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE,
                            FieldPlayer.NONE, FieldPlayer.NONE, FieldPlayer.NONE
                        };

                        // 野手が9人よりも多い運営は無いと思われる
                        for (int i = 0; i < rpf.PinchFlow.Length; i++)
                        {
                            flows[i] = rpf.PinchFlow[i];
                        }

                        this.countupSisatuHosatu(flows);
                        this.BatterOut();

                        batterOut = true;
                    }
                    else {
                        this.countupSisatuHosatu(
                            rpf.PinchFlow.ToList());

                        // Looked up again before RunnerOut, which sets the runner's base to 0.
                        var runner = this._context.RunnersByBase(rpf.NumOfBase).First();

                        // A Touch out record is built only for drawing; it does not go through
                        // operateOutProc.
                        PlayRecordOut prm2 = new PlayRecordOut();
                        prm2.BattingOrder = runner.Order;
                        prm2.Reason = OutReason.Touch;
                        prm2.BallFlow.AddRange(rpf.PinchFlow);
                        prm2.OutType = rpf.OutType;
                        this.DrawRunnerOut(prm2);

                        this.RunnerOut(runner);
                    }
                }
                else
                {
                    if (rpf.NumOfBase != 0)     // エラー走塁
                    {
                        this.countupSisatuHosatu(rpf.PinchFlow.ToList(),
                            rpf.ErrorFlowIndex);

                        var runner = this._context.RunnersByBase(rpf.NumOfBase).First();
                        PlayRecordAdvance prm2 = new PlayRecordAdvance();
                        prm2.AdvNum = 1;
                        prm2.Continue = false;
                        prm2.IsEarnedRun = prm.IsEarnedRun;
                        prm2.ErrorFlowIndex = rpf.ErrorFlowIndex;
                        // The runner moves one base on the error as Sissaku, which gives him an
                        // out chance. NotRBIs is carried on the record only for drawing.
                        prm2.NotRBIs = true;
                        prm2.BallFlow = new List<FieldPlayer>(rpf.PinchFlow);
                        prm2.Reason = AdvanceReason.Sissaku;

                        AddAdvance(runner,
                            AdvanceType.Sissaku, isEarnedRun: prm.IsEarnedRun, advNum: 1,
                            record: prm2);
                    }
                }
            }
        }

        public void OperateAdvance(PlayRecordAdvance prm)
        {
            // The runner is looked up by batting order among players on base. The related batter
            // comes from the batting list, for Daten credit and for the home-run extra advance.
            var runner = this._context.RunnerByOrder(prm.BattingOrder);
            var relatedBatter = this._context.BattingPlayers.GetPlayerByOrder(prm.RelatedBatter);

            switch (prm.Reason)
            {
                case AdvanceReason.NormalAdvance:
                    this.AddAdvance(runner: runner, advType: AdvanceType.NormalAdvance, record: prm,
                        advNum: prm.AdvNum, becauseBatter: relatedBatter, noDaten: prm.NotRBIs, isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.Steal:
                    // CheckTiming.Value throws when it is null, and Play turns that into a system
                    // error.
                    this.DrawBallCountTimingMark(prm.CheckTiming.Value);
                    this.AddAdvance(runner: runner, advType: AdvanceType.Steal, record: prm,
                        advNum: prm.AdvNum, isEarnedRun: prm.IsEarnedRun);
                    this.CountUpBattingStats(StatsKey.Tourui, runner);
                    break;

                case AdvanceReason.WildPitch:
                    this.DrawBallCountTimingMark(prm.CheckTiming.Value);
                    // Example: two wild-pitch Advance records in a row count Boutou once, because
                    // the first sets WildPitch and Play moves it to PreviousPlayKind.
                    if (this._context.PreviousPlayKind != PlayKind.WildPitch)
                    {
                        this.CountUpPitchingStats(StatsKey.Boutou);
                    }

                    this._context.CurrentPlayKind = PlayKind.WildPitch;
                    this.AddAdvance(runner: runner, advType: AdvanceType.WildPitch, record: prm,
                        advNum: prm.AdvNum, isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.PassBall:
                    this.DrawBallCountTimingMark(prm.CheckTiming.Value);
                    // Same one-count rule as wild pitches, applied to the catcher's Hoitu.
                    if (this._context.PreviousPlayKind != PlayKind.PassBall)
                    {
                        this.CountUpFieldingStats(StatsKey.Hoitu,
                           this._context.Catcher);
                    }

                    this._context.CurrentPlayKind = PlayKind.PassBall;
                    this.AddAdvance(runner: runner, advType: AdvanceType.PassBall, record: prm,
                        advNum: prm.AdvNum, isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.Obstraction:
                    // The fielder at prm.Fielder is charged the Sissaku; the Obstraction advance
                    // then gives the runner an out chance.
                    this.CountUpFieldingStats(StatsKey.Sissaku,
                       this._context.Fielder((int)prm.Fielder.Value));
                    this.AddAdvance(runner: runner, advType: AdvanceType.Obstraction, record: prm,
                        advNum: prm.AdvNum, becauseBatter: relatedBatter,
                        isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.Sissaku:
                    // ErrorFlowIndex must be present; the erring fielder gets Sissaku and the
                    // distinct fielders before the end of the flow get Hosatu.
                    this.countupSisatuHosatu(prm.BallFlow, prm.ErrorFlowIndex.Value);
                    this.AddAdvance(runner: runner, advType: AdvanceType.Sissaku, record: prm,
                        advNum: prm.AdvNum, isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.Soukyuu:
                    this.AddAdvance(runner: runner, advType: AdvanceType.Soukyuu, record: prm,
                        advNum: prm.AdvNum, isEarnedRun: prm.IsEarnedRun);
                    break;

                case AdvanceReason.Honruida_ExtraAdv:
                    // The advancing player is the related batter, and clearing IsHomeRunning
                    // afterwards lets the other record types pass validation again.
                    this.AddAdvance(runner: relatedBatter, advType: AdvanceType.Honruida_ExtraAdv, record: prm,
                        advNum: prm.AdvNum, becauseBatter: relatedBatter, isEarnedRun: prm.IsEarnedRun);
                    this._context.IsHomeRunning = false;
                    break;
            }
        }

        public void OperateOut(PlayRecordOut prm)
        {
            // Taken from the batting list by order, so the player is found whether or not
            // RunnerByOrder knows him.
            var runner = this._context.BattingPlayers.GetPlayerByOrder(prm.BattingOrder);
            // Stats and the earned-run queue are handled before the out is drawn and applied;
            // RunnerOut comes last because it clears the base and the runner's flags.
            this.operateOutProc(runner, prm);
            this.DrawRunnerOut(prm);
            this.RunnerOut(runner);
        }

        private void operateOutProc(Player runner, PlayRecordOut prm)
        {
            // A copy, so replacing the first fielder for DefInterfere does not change the record's
            // own BallFlow.
            var flow = new List<FieldPlayer>(prm.BallFlow);
            switch (prm.Reason)
            {
                case OutReason.StealOut:
                    this.DrawBallCountTimingMark(prm.CheckTiming.Value);
                    this.CountUpBattingStats(StatsKey.Touruisi, runner);
                    break;

                case OutReason.PickoffOut:
                    this.DrawBallCountTimingMark(prm.CheckTiming.Value);
                    break;

                case OutReason.DefInterfere:
                    // The interfering fielder takes the first place in the flow and so gets the
                    // putout or assist that way.
                    flow[0] = prm.Fielder.Value;
                    break;

                case OutReason.Touch: // そのまま
                case OutReason.OverRun: // そのまま
                default:
                    break;
            }

            // Touch outs are skipped here because the Kakeen pinch-flow path creates them, and
            // operateKakeenProc_doublePlay has already trimmed the queue for those.
            if (prm.Reason != OutReason.Touch && this._earnedRun.EarnedPitchers.Count > 0)
            {
                this._earnedRun.EarnedPitchers.RemoveAt(0);
            }

            this.CountUpPitchingStats(StatsKey.ToukyuuKaiHasuu);
            this.countupSisatuHosatu(flow);

            // 三振の後の盗塁死、牽制死は併殺出力
            if (prm.Reason == OutReason.StealOut || prm.Reason == OutReason.PickoffOut)
            {
                // Example: a batter strikes out, then the runner is caught stealing on the next
                // record. The double play lists the previous order, because MoveNext already
                // advanced BattingOrder, and this runner.
                if (this._context.PreviousPlayKind == PlayKind.StruckOut)
                {
                    var battingOrders = new List<int>();
                    battingOrders.Add(PlayerHelper.GetPreviousOrder(
                        this._context.BattingOrder, prevCount: 1));
                    battingOrders.Add(prm.BattingOrder);
                    this.DrawDoublePlay(battingOrders);

                    this.CountUpTeamFieldingStats(StatsKey.Heisatu);
                    this.CountUpFieldingStats(StatsKey.Sankaninzuu,
                        this._context.Catcher);

                    // The catcher is credited directly above and pre-seeded in the set, so he is
                    // not counted again if he also appears in the flow.
                    var countedFielders = new HashSet<FieldPlayer>() { FieldPlayer.Catcher };
                    foreach (var flo in flow)
                    {
                        if (!countedFielders.Contains(flo)
                            && flo != FieldPlayer.NONE)
                        {
                            this.CountUpFieldingStats(StatsKey.Sankaninzuu,
                                this._context.Fielder((int)flo));
                            countedFielders.Add(flo);
                        }
                    }
                }
            }
        }

        public void OperateMemberChange(PlayRecordMemberChange prm)
        {
            // Drawn before the change is applied, whether or not the change later turns out to be
            // invalid.
            DrawMemberChange(prm);
            var ok = this.operateMemberChangeProc(prm);
            if(!ok) {
                // Nothing in this class sets the flag back to false.
                this.HasMemberChangeError = true;
            }
        }

        /// <summary>
        /// 選手交代処理を実行し、交代により守備位置の重複が発生した場合はfalseを返す
        /// </summary>
        /// <param name="prm"></param>
        /// <returns></returns>
        private bool operateMemberChangeProc(PlayRecordMemberChange prm)
        {
            // Captured before any change in the loop, so the earned-run data always refers to the
            // pitcher who was in at the start of the record.
            var prevPitcher = this._context.Pitcher;

            // Processes the first NumberOfChange entries of ChangingMembers.
            for (int i = 0; i <= prm.NumberOfChange - 1; i++)
            {
                var mc = prm.ChangingMembers[i];

                switch (prm.Mode)
                {
                    // 打席選手(打者、代打、代走)の交代は
                    // 打順にもとづく選手交代(Order != 0)
                    case MemberChangeMode.PinchHitter:
                    case MemberChangeMode.PinchRunner:
                        this._context.BattingListSet.MemberChange(mc, false);
                        break;

                    // 選手交代(Order = 0)
                    case MemberChangeMode.ChangePitcher:
                    case MemberChangeMode.ChangeFielder:
                        var newPlayer = this._context.FieldingListSet.MemberChange(mc, false);
                        // A newly placed fielder starts his game count at 1, except one whose
                        // position is Undefined or DesignatedHitter.
                        if (newPlayer.Position != PlayerPosition.Undefined
                            && newPlayer.Position != PlayerPosition.DesignatedHitter)
                        {
                            this.SetFieldingStats(StatsKey.Siai, newPlayer, 1);
                        }

                        if (newPlayer.Position == PlayerPosition.Pitcher)
                        {
                            // The outgoing pitcher is held as PitcherInTheHole when the count is
                            // one he is charged for and nobody is held yet; MoveNext clears it at
                            // the next plate appearance.
                            if (this._context.BallCounts.IsInPitcherInTheHole
                                && this._earnedRun.PitcherInTheHole == null)
                            {
                                this._earnedRun.PitcherInTheHole = prevPitcher;
                            }
                            else
                            {
                                this._earnedRun.PitcherInTheHole = null;
                            }

                            // 1～3塁上にいる走者の数
                            int numOfRunners = 0;
                            // Counts the batting orders whose base is 1 to 3.
                            for (int order = 1; order <= 9; order++)
                            {
                                if (this._run.GetNumOfBase(order) > 0)
                                {
                                    ++numOfRunners;
                                }
                            }

                            // 投手交代時点でアウト数とアウトチャンス数の合計が3以上かどうか
                            prevPitcher.IsMemberChangedPitcherInStillThreeOutChance = (this._context.Out + this._earnedRun.NumOfOutChance) >= 3;

                            // Fills the queue with the outgoing pitcher until it holds one entry
                            // per runner. Example: two runners and an empty queue add him twice,
                            // and AddAdvance then charges the next two runs to him. Entries
                            // already queued are kept.
                            while (this._earnedRun.EarnedPitchers.Count < numOfRunners)
                            {
                                this._earnedRun.EarnedPitchers.Add(prevPitcher);
                            }

                            // The new pitcher starts with no out chances; the outgoing pitcher's
                            // three-out-chance state was saved just above.
                            this._earnedRun.NumOfOutChance = 0;
                        }
                        break;
                }
            }

            // Any repeated position in either list makes the change invalid, even though the
            // change itself has already been applied.
            if (this._context.BattingPlayers.HasRepeatPositon()
                || this._context.FieldingPlayers.HasRepeatPositon())
            {
                return false;
            }

            return true;
        }

        public void OperateTieBreak(PlayRecordTiebreak prm)
        {
            // Setting IsInTieBreak makes every count helper skip totals when
            // ExcludeTieBreakToTotal is set.
            this._context.IsInTieBreak = true;
            this._context.Out = prm.OutCount;
            // Runners are taken from the batters before the current order, one step further back
            // for each occupied base.
            int prevCount = 1;

            if (prm.Base1)
            {
                // Example: with Base1 and Base2 set, the player GetPreviousPlayer returns for
                // count 1 goes to first and the one for count 2 goes to second. Each move starts
                // from base 0 and goes straight to the target base.
                this.AddAdvance(
                    this._context.BattingPlayers.GetPreviousPlayer(prm.BattingOrder, prevCount),
                    AdvanceType.TieBreakRunner, advNum: 1, record: prm);
                prevCount++;
            }

            if (prm.Base2)
            {
                this.AddAdvance(
                    this._context.BattingPlayers.GetPreviousPlayer(prm.BattingOrder, prevCount),
                    AdvanceType.TieBreakRunner, advNum: 2, record: prm);
                prevCount++;
            }

            if (prm.Base3)
            {
                this.AddAdvance(
                    this._context.BattingPlayers.GetPreviousPlayer(prm.BattingOrder, prevCount),
                    AdvanceType.TieBreakRunner, advNum: 3, record: prm);
                prevCount++;
            }
        }

        public void OperateGameSet(PlayRecordGameSet prm)
        {
            // Sets the game-set flag on the half inning before the drawing is added.
            this._context.HalfInning.IsGameSetted = true;
            DrawGameSet(prm);
        }

        public void DrawBallCount(PlayRecordType type,
            int? strike, int? ball)
        {
            // A null strike or ball tells the drawing the count did not change in that component.
            this._result.Drawings.Add(new DrawBallCount
            {
                BattingOrder = this._context.BattingOrder,
                PlayRecordType = type,
                Strike = strike,
                Ball = ball
            });
        }

        public void DrawBallCountFoulError(PlayRecordKakeen2 record)
        {
            this._result.Drawings.Add(new DrawBallCountFoulError
            {
                BattingOrder = this._context.BattingOrder,
                PlayRecord = record
            });
        }

        public void DrawBallCountTimingMark(OccasionCase timing)
        {
            this._result.Drawings.Add(new DrawBallCountTimingMark
            {
                BattingOrder = this._context.BattingOrder,
                Timing = timing
            });
        }

        public void DrawRunnerAdvance(PlayRecord record, Player runner, AdvanceType advType,
          int advNum, Player becauseBatter, bool isEarnedRun, bool noDaten)
        {
            // A missing responsible batter is drawn as order 0.
            var drawing = new DrawRunnerAdvance
            {
                BattingOrder = runner.Order,
                AdvType = advType,
                AdvNum = advNum,
                Because = (becauseBatter == null) ? 0 : becauseBatter.Order,
                EarnedRun = isEarnedRun,
                NoDaten = noDaten,
                PlayRecord = record
            };

            // Only Advance records carry Continue; for other records the drawing keeps its
            // default.
            if (record != null && record.Type == PlayRecordType.Advance)
            {
                var rec = record as PlayRecordAdvance;
                drawing.Continue = rec.Continue;
            }

            this._result.Drawings.Add(drawing);
        }

        public void DrawRunnerOut(PlayRecordOut record)
        {
            this._result.Drawings.Add(new DrawRunnerOut
            {
                BattingOrder = record.BattingOrder,
                PlayRecord = record,
            });
        }

        public void DrawScoreMark(PlayMarkId markId, DrawingPosition markPosition,
            int? order = null)
        {
            this._result.Drawings.Add(new DrawScoreMark
            {
                BattingOrder = order ?? this._context.BattingOrder,
                Id = markId,
                Position = markPosition
            });
        }

        public void DrawBattingResult(PlayRecordKakeen2 record)
        {
            this._result.Drawings.Add(new DrawBattingResult
            {
                BattingOrder = this._context.BattingOrder,
                PlayRecord = record
            });
        }

        public void DrawRunawayResult(PlayRecordRunaway record)
        {
            this._result.Drawings.Add(new DrawRunawayResult
            {
                BattingOrder = this._context.BattingOrder,
                PlayRecord = record
            });
        }

        public void DrawDefInterfere(PlayRecordDefInterfere record)
        {
            this._result.Drawings.Add(new DrawDefInterfere
            {
                BattingOrder = this._context.BattingOrder,
                PlayRecord = record
            });
        }

        public void DrawMemberChange(PlayRecordMemberChange record)
        {
            this._result.Drawings.Add(new DrawMemberChange
            {
                BattingOrder = record.BattingOrder,
                PlayRecord = record
            });
        }

        public void DrawDoublePlay(List<int> orders)
        {
            this._result.Drawings.Add(new DrawDoublePlay
            {
                BattingOrder = this._context.BattingOrder,
                BattingOrders = orders
            });
        }

        public void DrawBatterLeave()
        {
            this._result.Drawings.Add(new DrawBatterLeave
            {
                BattingOrder = this._context.BattingOrder
            });
        }

        public void DrawMoveNext()
        {
            this._result.Drawings.Add(new DrawMoveNext
            {
                BattingOrder = this._context.BattingOrder
            });
            // Also flags the result so the caller knows the plate appearance moved on.
            this._result.ToMoveNext = true;
        }

        public void DrawOutCount(int outCount, int? order = null)
        {
            this._result.Drawings.Add(new DrawOutCount
            {
                BattingOrder = order ?? this._context.BattingOrder,
                OutCount = outCount
            });
        }

        public void DrawGameSet(PlayRecordGameSet record)
        {
            this._result.Drawings.Add(new DrawGameSet
            {
                BattingOrder = record.BattingOrder,
            });
        }

        /// <summary>
        /// Collects every variance from the checks rather than stopping at the first, except where
        /// a check is guarded by an empty list below.
        /// </summary>
        public List<PlayVariance> Validate(PlayRecord record)
        {
            //エラーメッセージ格納
            List<PlayVariance> va = new List<PlayVariance>();

            // Every record except GameSet is checked against the three-out state.
            if (record.Type != PlayRecordType.GameSet)
            {
                va.AddIfNotNull(PlayVarianceHelper.ThreeOuts(this._context, record));
            }

            switch (record.Type)
            {
                case PlayRecordType.StrikeLooking:
                case PlayRecordType.StrikeSwing:
                case PlayRecordType.Foul:
                case PlayRecordType.Ball:
                case PlayRecordType.BallIntentional:
                case PlayRecordType.BuntSwing: 
                case PlayRecordType.BuntFoul:
                case PlayRecordType.DeadBall:
                case PlayRecordType.Balk:
                case PlayRecordType.Interfere:
                case PlayRecordType.FoulAttack:
                case PlayRecordType.MissOrder:
                case PlayRecordType.DefInterfere:
                    va.AddIfNotNull(PlayVarianceHelper.NoBatterInTargetOrder(this._context, record));
                    va.AddIfNotNull(PlayVarianceHelper.RunnerRepeat(this._context));
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    break;

                case PlayRecordType.Runaway:
                    va.AddIfNotNull(PlayVarianceHelper.NoBatterInTargetOrder(this._context, record));
                    va.AddIfNotNull(PlayVarianceHelper.RunnerRepeat(this._context));
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    va.AddIfNotNull(PlayVarianceHelper.NotTwoStrikes(this._context));
                    break;

                case PlayRecordType.Advance:
                    var recordAdv = record as PlayRecordAdvance;
                    // An extra home-run advance must target the previous batter; every other
                    // advance needs a runner in the target order.
                    if (recordAdv.Reason != AdvanceReason.Honruida_ExtraAdv)
                    {
                        va.AddIfNotNull(PlayVarianceHelper.NoRunnerInTargetOrder(this._context, recordAdv));
                    }
                    else
                    {
                        va.AddIfNotNull(PlayVarianceHelper.TargetOrderIsNotPrevBatter(this._context, recordAdv));
                    }

                    if (recordAdv.Reason != AdvanceReason.NormalAdvance
                        && recordAdv.Reason != AdvanceReason.Honruida_ExtraAdv)
                    {
                        va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    }

                    // OverAdvance is checked only when all earlier checks passed.
                    if(va.Count == 0)
                    {
                        va.AddIfNotNull(PlayVarianceHelper.OverAdvance(this._context, recordAdv));
                    }

                    break;

                case PlayRecordType.Out:
                    va.AddIfNotNull(PlayVarianceHelper.NoRunnerInTargetOrder(this._context, record));
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    break;

                case PlayRecordType.MemberChange:
                    var recordM = record as PlayRecordMemberChange;
                    if (recordM.Mode == MemberChangeMode.PinchHitter || recordM.Mode == MemberChangeMode.ChangePitcher || recordM.Mode == MemberChangeMode.ChangeFielder)
                    {
                        va.AddIfNotNull(PlayVarianceHelper.NoBatterInTargetOrder(this._context, recordM));
                    }
                    else if (recordM.Mode == MemberChangeMode.PinchRunner)
                    {
                        va.AddIfNotNull(PlayVarianceHelper.NoRunnerInTargetOrder(this._context, recordM));
                    }
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    break;

                case PlayRecordType.Kakeen2:
                    va.AddIfNotNull(PlayVarianceHelper.NoBatterInTargetOrder(this._context, record));
                    va.AddIfNotNull(PlayVarianceHelper.RunnerRepeat(this._context));
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));

                    // The pass check runs only when the batter, runner and home-run checks found
                    // nothing.
                    if (va.Count == 0)
                    {
                        var recordKakeen2 = record as PlayRecordKakeen2;
                        va.AddIfNotNull(PlayVarianceHelper.NoRunnerInKakeenPass(this._context, recordKakeen2));
                    }
                    break;

                case PlayRecordType.GameSet:
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    break;

                case PlayRecordType.Tiebreak:
                    va.AddIfNotNull(PlayVarianceHelper.IsNotFirstPlayOrStillTieBreak(this._context)); 
                    va.AddIfNotNull(PlayVarianceHelper.IsHomeRunning(this._context));
                    break;
                
            }

            return va;
        }

        /// <summary>
        /// Read through the context each time, so a replaced context object is always the one used.
        /// </summary>
        private RunContext _run
        {
            get { return _context.Run; }
        }

        private EarnedRunContext _earnedRun
        {
            get { return _context.EarnedRun; }
        }
        #region Private Method

        public void CountLeftOnBase()
        {
            // Counts Zanrui for each order RunnerByOrder returns a player for, but only while
            // fewer than three outs stand.
            if (this._context.Out < 3)
            {
                for (int order = 1; order <= 9; order++)
                {
                    var runner = this._context.RunnerByOrder(order);
                    if (runner != null)
                    {
                        this.CountUpBattingStats(StatsKey.Zanrui, runner);
                    }
                }
            }
        }

        private void IncrementStrike()
        {
            this._context.Strike++;
        }

        private void IncrementBall()
        {
            this._context.Ball++;
        }

        private void MoveNext()
        {
            this.DrawMoveNext();
            // Counted before BattingOrder is advanced.
            this.CountUpBattingStats(StatsKey.Daseki);
            this.CountUpPitchingStats(StatsKey.Dasyasuu);

            // Wraps from 9 back to 1; example: order 9 becomes 10 and then 1.
            this._context.BattingOrder++;
            if (this._context.BattingOrder == 10)
                _context.BattingOrder = 1;

            // 打者一巡した
            if (this._context.BattingOrder == this._context.HalfInning.InitialBattingOrder)
                this._context.IsBattedAround = true;

            this._context.Strike = 0;
            this._context.Ball = 0;

            // PitcherInTheHole holds only for the plate appearance in which the pitcher was
            // changed.
            this._earnedRun.PitcherInTheHole = null;
        }

        private void PushAdvance(bool? isEarnedRun, bool isFourBall, bool isErrAdvance)
        {
            // Collects runners from first upward and stops at the first empty base, so only forced
            // runners move. Example: runners on first and third: second is empty, so only the
            // runner on first advances and the runner on third stays.
            List<Player> runners = new List<Player>();
            for (int i = 1; i <= 3; i++)
            {
                var runnersByBase = this._context.RunnersByBase(i);
                if (runnersByBase.Count == 0)
                {
                    break;
                }
                foreach (var runner in runnersByBase)
                {
                    runners.Add(runner);
                }
            }

            // The runner list was built before this call, so the batter is not moved twice. Each
            // forced runner credits the batter for Daten if he scores.
            this.AddAdvance(runner: this._context.Batter, advType: AdvanceType.Push, isEarnedRun: isEarnedRun,
                noDaten: false, advNum: 1, becauseBatter: null, isFourBallBatter: isFourBall);

            foreach (var runner in runners)
            {
                this.AddAdvance(runner: runner, advType: AdvanceType.NormalAdvance, isEarnedRun: isEarnedRun,
                    noDaten: false, advNum: 1, becauseBatter: this._context.Batter, errAdvance: isErrAdvance);
            }
        }

        private void BalkAdvance(bool? isEarnedRun)
        {
            // Unlike PushAdvance this does not stop at an empty base: every runner on first,
            // second or third moves up one.
            List<Player> runners = new List<Player>();
            for (int i = 1; i <= 3; i++)
            {
                var runnersByBase = this._context.RunnersByBase(i);
                foreach (var runner in runnersByBase)
                {
                    runners.Add(runner);
                }
            }

            //打順ごとのボールカウントのタイミング記録マーク表示
            this.DrawBallCountTimingMark(OccasionCase.Balk);

            foreach (var runner in runners)
            {
                // Balk advances credit no Daten, since only Anda, NormalAdvance and
                // Honruida_ExtraAdv do.
                this.AddAdvance(runner: runner, advType: AdvanceType.Balk, isEarnedRun: isEarnedRun,
                    noDaten: false, advNum: 1, becauseBatter: null);
            }
        }


        private void AddAdvance(Player runner, AdvanceType advType, int advNum,
            bool? isEarnedRun = null, PlayRecord record = null,
            Player becauseBatter = null, bool noDaten = false,
            bool isFourBallBatter = false, bool errAdvance = false, bool selectDefense = false, bool setOutChance = false)
        {
            // Example: a runner on second advancing 2 gives 4, which counts as a run and puts the
            // runner back to base 0.
            int resultBase = this._run.GetNumOfBase(runner.Order) + advNum;

            bool? earnedRun = false;

            // Runs before the base is updated, because it uses base 0 to recognise the
            // batter-runner.
            this.updateEarnedRunContext(runner: runner, advType: advType,
                isFourBallBatter: isFourBallBatter,
                selectDefense: selectDefense, 
                setOutChance: setOutChance);

            if (resultBase == 4)       // 得点
            {
                resultBase = 0;

                if (!noDaten)
                {
                    // Anda credits the advancing player, who is the batter on that path.
                    // NormalAdvance and Honruida_ExtraAdv credit becauseBatter, and a null there
                    // falls back to the current batter inside CountUpBattingStats.
                    if (advType == AdvanceType.Anda)
                    {
                        this.CountUpBattingStats(StatsKey.Daten, runner);
                    }
                    else if (advType == AdvanceType.NormalAdvance
                        || advType == AdvanceType.Honruida_ExtraAdv)
                    {
                        this.CountUpBattingStats(StatsKey.Daten, becauseBatter);
                    }
                    
                }
                this.CountUpBattingStats(StatsKey.Tokuten, runner);

                // 失点記録(自責点を含む)
                Player pitcher = this._context.Pitcher;

                // A run is charged to the front of the EarnedPitchers queue when it has entries,
                // otherwise to the current pitcher.
                if (this._earnedRun.EarnedPitchers.Count > 0)
                {
                    pitcher = this._earnedRun.EarnedPitchers[0];
                    this._earnedRun.EarnedPitchers.RemoveAt(0);
                }
                this.CountUpPitchingStats(StatsKey.Sitten, pitcher);

                // An explicit isEarnedRun overrides the computed decision; a runner who does not
                // score is always drawn with false.
                earnedRun = isEarnedRun ?? this.isEarnedRun(runner, pitcher,
                    errAdvance);
                if (earnedRun.Value)
                {
                    this.CountUpPitchingStats(StatsKey.Zisekiten, pitcher);
                }

                // タイブレーク、アウトチャンスランナー解除
                this._earnedRun.SetTieBreakRunner(runner.Order, false);
                this._earnedRun.SetRunnerOutChance(runner.Order, false);
            }

            // Runs for every advance, scoring or not; a scorer is stored at base 0.
            this._run.SetNumOfBase(runner.Order, resultBase);

            this.DrawRunnerAdvance(record, runner, advType, advNum, becauseBatter,
                earnedRun.Value, noDaten);
        }

        private void BatterOut()
        {
            // The out count is drawn under the current BattingOrder, so callers must put the
            // batter out before MoveNext.
            this._context.Out++;
            this.DrawOutCount(this._context.Out);

            if (this._earnedRun.FoulErrorFlag)
            {
                this._earnedRun.FoulErrorFlag = false;
                this._earnedRun.NumOfOutChance--;
            }
        }

        private void BatterLeave()
        {
            this.DrawBatterLeave();
        }

        private void RunnerOut(Player runner)
        {
            this._context.Out++;
            this.DrawOutCount(this._context.Out, runner.Order);

            // An out chance is given back when the runner who carried it is put out, so the out
            // and the chance are not both counted.
            if (this._earnedRun.HasRunnerOutChance(runner.Order))
            {
                this._earnedRun.NumOfOutChance--;
            }

            this._run.SetNumOfBase(runner.Order, 0);
            this._earnedRun.SetRunnerOutChance(runner.Order, false);
            this._earnedRun.SetTieBreakRunner(runner.Order, false);
        }

        private void ThreeOuts()
        {
            // Counts Zanrui for every order that still has a runner once the third out is made.
            for (int order = 1; order <= 9; order++)
            {
                var runner = this._context.RunnerByOrder(order);
                if (runner != null) this.CountUpBattingStats(StatsKey.Zanrui, runner);
            }
        }

        private void updateEarnedRunContext(Player runner, AdvanceType advType,
                                            bool isFourBallBatter, bool selectDefense, bool setOutChance)
        {

            // Base 0 means the player is the batter-runner.
            if (this._run.GetNumOfBase(runner.Order) == 0) // 打者走者
            {
                // A foul error already counted one out chance in OperateKakeen2, so here the
                // batter is only marked, the count is not raised a second time, and the flag is
                // cleared for the next batter.
                if (this._earnedRun.FoulErrorFlag)
                {
                    this._earnedRun.SetRunnerOutChance(runner.Order, true);
                    this._earnedRun.FoulErrorFlag = false;
                }
                else if(selectDefense || setOutChance)
                {
                    // A runner who is already put out cleanly or reaches on a Sissaku gives the
                    // batter one out chance; without either flag, nothing is added.
                    this._earnedRun.SetRunnerOutChance(runner.Order, true);
                    this._earnedRun.NumOfOutChance++;
                }

                // 打者走者パスワールドチェック
                if (this._earnedRun.PitcherInTheHole != null)
                {
                    // Only a four-ball batter is charged to the held pitcher.
                    if (isFourBallBatter)
                    {
                        this._earnedRun.EarnedPitchers.Add(this._earnedRun.PitcherInTheHole);
                    }
                }
            }

            switch (advType)
            {
                case AdvanceType.PassBall:
                case AdvanceType.PassBallRunaway:
                case AdvanceType.Obstraction:
                case AdvanceType.Sissaku:
                    // 走者のアウトチャンス（選択守備状態）を加算
                    if (!this._earnedRun.HasRunnerOutChance(runner.Order))
                    {
                        this._earnedRun.SetRunnerOutChance(runner.Order, true);
                        this._earnedRun.NumOfOutChance++;
                    }
                    break;
                case AdvanceType.TieBreakRunner:
                    // タイブレーク用ランナー
                    this._earnedRun.SetTieBreakRunner(runner.Order, true);
                    break;
                default:
                    break;
            }
        }

        private bool isEarnedRun(Player runner, Player earnedPitcher, bool errAdvance)
        {
            // Earned only when every condition fails to block it. Example: 2 outs with one out
            // chance gives 3, so the run is unearned.
            if(!this._earnedRun.HasRunnerOutChance(runner.Order)
                && this._context.Out + this._earnedRun.NumOfOutChance < 3
                && !this._earnedRun.IsTieBreakRunner(runner.Order)
                && !errAdvance
                && !earnedPitcher.IsMemberChangedPitcherInStillThreeOutChance) 
            {
                return true;
            }
            else
            {
                return false;
            }

        }
        #endregion

        #region 成績集計関連
        /// <summary>
        /// 打者に関する成績をカウントアップします。また、追加する対象によっては、
        /// 該当するチームの成績もカウントアップします。
        /// 成績カウントアップによる通知も行ないます。
        /// また、半イニング成績のカウントアップも行います。
        /// </summary>
        /// <param name="key">カウントアップするキー</param>
        /// <param name="batter">対象の選手オブジェクト</param>
        /// <param name="count">カウント上げ数</param>
        public void CountUpBattingStats(StatsKey key, Player batter = null, int count = 1)
        {
            // Runs and Anda reach the half-inning stats before the tie-break exclusion below, so
            // the half inning and the batting team's score still update when totals are skipped.
            switch (key)
            {
                case StatsKey.Tokuten:
                case StatsKey.Anda:
                    this.CountUpHalfInningStats(key);
                    break;
            }

            // ポストマッチからの呼び出しで、かつタイブレーク内容を含めない場合に抜ける
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            // A null batter means the current batter.
            if (batter == null)
                batter = this._context.Batter;

            batter.BattingStats.CountUp(key, count);

            this._result.StatsChanges.Add(new BattingStatsChangedEventArgs
            {
                Player = batter,
                Key = key,
                CountUp = count
            });



            // Listed keys also feed the batting team's totals; the other keys stay with the player
            // only.
            switch (key)
            {
                case StatsKey.Dasuu:
                case StatsKey.Tokuten:
                case StatsKey.Anda:
                case StatsKey.Niruida:
                case StatsKey.Sanruida:
                case StatsKey.Honruida:
                case StatsKey.Ruida:
                case StatsKey.Daten:
                case StatsKey.Tourui:
                case StatsKey.Gida:
                case StatsKey.Gihi:
                case StatsKey.FourBall:
                case StatsKey.DeadBall:
                case StatsKey.Sansin:
                case StatsKey.Zanrui:
                    this.CountUpTeamBattingStats(key, count);
                    break;

                case StatsKey.Touruisi:
                case StatsKey.KoiFourBall:
                case StatsKey.Heisatuda:
                default:
                    break;
            }
        }

        /// <summary>
        /// 投手に関する成績をカウントアップします。また、追加する対象によっては、
        /// 該当するチームの成績もカウントアップします。
        /// 成績カウントアップによる通知も行ないます。
        /// また、半イニング成績のカウントアップも行います。
        /// </summary>
        /// <param name="key">カウントアップするキー</param>
        /// <param name="pitcher">対象の選手オブジェクト</param>
        public void CountUpPitchingStats(StatsKey key, Player pitcher = null)
        {
            // BallCount, FourBall and DeadBall also reach the half inning, even when tie-break
            // totals are excluded.
            switch (key)
            {
                case StatsKey.BallCount:
                case StatsKey.FourBall:
                case StatsKey.DeadBall:
                    this.CountUpHalfInningStats(key);
                    break;
            }

            // ポストマッチからの呼び出しで、かつタイブレーク内容を含めない場合に抜ける
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            // Pitching stats always go up by one; a null pitcher means the current pitcher.
            if (pitcher == null)
                pitcher = this._context.Pitcher;

            pitcher.PitchingStats.CountUp(key, 1);

            this._result.StatsChanges.Add(new PitchingStatsChangedEventArgs
            {
                Player = pitcher,
                Key = key,
                CountUp = 1
            });

            switch (key)
            {
                // Boutou is also a team fielding total.
                case StatsKey.Boutou:
                    this.CountUpTeamFieldingStats(key);
                    break;
            }
        }

        /// <summary>
        /// 守備成績をカウントアップします。また、追加する対象によっては、
        /// 該当するチームの成績もカウントアップします。
        /// 成績カウントアップによる通知も行ないます。
        /// また、半イニング成績のカウントアップも行います。
        /// </summary>
        /// <param name="key">カウントアップするキー</param>
        /// <param name="fielder">対象の選手オブジェクト</param>
        public void CountUpFieldingStats(StatsKey key, Player fielder)
        {
            switch (key)
            {
                // Sissaku reaches the half inning before the exclusion check.
                case StatsKey.Sissaku:
                    this.CountUpHalfInningStats(key);
                    break;
            }

            // ポストマッチからの呼び出しで、かつタイブレーク内容を含めない場合に抜ける
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            // No fallback for a null fielder: the caller must pass a player.
            fielder.FieldingStats.CountUp(key, 1);

            this._result.StatsChanges.Add(new FieldingStatsChangedEventArgs
            {
                Player = fielder,
                Key = key,
                CountUp = 1
            });

            if (key == StatsKey.Tokuten)
            {
                this._context.BattingTeamScore++;
            }

            // Listed keys also go to the fielding team's totals.
            switch (key)
            {
                case StatsKey.Boutou:
                case StatsKey.Sisatu:
                case StatsKey.Hosatu:
                case StatsKey.Sissaku:
                case StatsKey.Hoitu:
                    this.CountUpTeamFieldingStats(key);
                    break;
            }
        }

        /// <summary>
        /// 守備成績を指定された値に変更します。主に、イニングの進行時の守備成績のゼロクリア専用のメソッドです。
        /// 成績変更による通知は行ないますが、チームの成績更新は行いません。
        /// </summary>
        /// <param name="key">変更するキー</param>
        /// <param name="fielder">対象の選手オブジェクト</param>
        /// <param name="value">変更する値</param>
        public void SetFieldingStats(StatsKey key, Player fielder, int value)
        {
            // ポストマッチからの呼び出しで、かつタイブレーク内容を含めない場合に抜ける
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            // A change entry is added only when the value actually differs, and its null CountUp
            // marks a set rather than an increase.
            if (fielder.FieldingStats.GetValue(key) != value)
            {
                fielder.FieldingStats.SetValue(key, value);

                this._result.StatsChanges.Add(new FieldingStatsChangedEventArgs
                {
                    Player = fielder,
                    Key = key,
                    CountUp = null
                });
            }
        }

        /// <summary>
        /// 攻撃側チームの成績をカウントアップします。ポストマッチより
        /// 呼び出された場合、かつ、タイブレーク内容を含めない場合には
        /// 実際にはカウントアップは行われません。
        /// </summary>
        /// <param name="key">カウントアップするキー</param>
        /// <param name="count">カウント数</param>
        public void CountUpTeamBattingStats(StatsKey key, int count = 1)
        {
            // Skipped under the same tie-break exclusion as the player-level counts.
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            this._context.BattingTeam.BattingStats.CountUp(key, count);

            this._result.StatsChanges.Add(new TeamBattingStatsChangedEventArgs
            {
                Team = this._context.BattingTeam,
                Key = key,
                CountUp = count
            });
        }

        /// <summary>
        /// 守備側チームの成績をカウントアップします。ポストマッチより
        /// 呼び出された場合、かつ、タイブレーク内容を含めない場合には
        /// 実際にはカウントアップは行われません。
        /// </summary>
        /// <param name="key">カウントアップするキー</param>
        public void CountUpTeamFieldingStats(StatsKey key)
        {
            // Skipped under the same tie-break exclusion as the player-level counts.
            if (this._context.IsInTieBreak && this.ExcludeTieBreakToTotal)
                return;

            this._context.FieldingTeam.FieldingStats.CountUp(key, 1);

            this._result.StatsChanges.Add(new TeamFieldingStatsChangedEventArgs
            {
                Team = this._context.FieldingTeam,
                Key = key,
                CountUp = 1
            });
        }

        /// <summary>
        /// 半イニングのキーの成績をカウントアップします。得点の場合は
        /// 攻撃側チームの得点も加算します。
        /// </summary>
        /// <param name="key">カウントアップする半イニングのキー</param>
        private void CountUpHalfInningStats(StatsKey key)
        {
            // Not subject to the tie-break exclusion, so the half-inning figures are always kept.
            this._context.HalfInning.Stats.CountUp(key, 1);

            this._result.StatsChanges.Add(new HalfInningStatsChangedEventArgs
            {
                HalfInning = this._context.HalfInning,
                Key = key,
                CountUp = 1
            });

            if (key == StatsKey.Tokuten)  // 得点だったら、攻撃側チームの得点を加算
            {
                this._context.BattingTeamScore++;
            }
        }

        /// <summary>
        /// 打数をカウントアップします（内部処理）
        /// </summary>
        private void countUpDasuu()
        {
            // Also counts TokutenkenDasuu when runners are in scoring position at that moment.
            this.CountUpBattingStats(StatsKey.Dasuu);
            this.CountUpPitchingStats(StatsKey.Dasuu);

            if (this._run.IsRunnersInScoringPosition)
            {
                this.CountUpBattingStats(StatsKey.TokutenkenDasuu);
            }
        }

        /// <summary>
        /// 刺殺補殺（または失策）の数を記録します。
        /// </summary>
        /// <param name="pinchFlow">送球経路</param>
        /// <param name="errFlowIndex">失策のインデックス</param>
        private void countupSisatuHosatu(List<FieldPlayer> pinchFlow, int errFlowIndex = -1)
        {
            var fielders = new HashSet<FieldPlayer>();
            // Example: flow {6, 4, 3} with no error gives 3 Sisatu, and 6 and 4 Hosatu. With error
            // index 1 the same flow gives 4 Sissaku and 6 Hosatu, and 4 is not counted again.
            int lastFlowIndex = getLastFlowIndex(pinchFlow);

            if (errFlowIndex == -1)  // エラーではない場合
            {
                // The last fielder before any NONE takes the putout.
                var finalFlow = (int)pinchFlow[lastFlowIndex];
                var finalFielder = this._context.Fielder(finalFlow);
                this.CountUpFieldingStats(StatsKey.Sisatu, finalFielder);
                fielders.Add((FieldPlayer)finalFlow);
            }
            else
            {
                var errFlow = pinchFlow[errFlowIndex];
                var errFielder = this._context.Fielder((int)errFlow);
                this.CountUpFieldingStats(StatsKey.Sissaku, errFielder);
                fielders.Add(errFlow);
            }

            // The loop stops before the last index, and the set keeps a fielder who touched the
            // ball twice from being counted twice. Example: {1, 3, 1} gives 1 Sisatu and 3 Hosatu.
            for (int i = 0; i < lastFlowIndex; i++)
            {
                if (!fielders.Contains(pinchFlow[i]))
                {
                    this.CountUpFieldingStats(StatsKey.Hosatu,
                        this._context.Fielder((int)pinchFlow[i]));
                    fielders.Add(pinchFlow[i]);
                }
            }
        }

        /// <summary>
        /// 送球経路の最後の野手のインデックスを返します。
        /// </summary>
        /// <param name="pinchFlow"></param>
        /// <returns></returns>
        private int getLastFlowIndex(List<FieldPlayer> pinchFlow)
        {
            // Returns the index before the first NONE, or the last index when there is none.
            // Example: {6, 3, NONE} gives 1; an empty list or one that starts with NONE gives -1.
            var lastFlowIndex = pinchFlow.Count - 1;

            for (int i = 0; i < pinchFlow.Count; i++)
            {
                if (pinchFlow[i] == FieldPlayer.NONE)
                {
                    lastFlowIndex = i - 1;
                    break;
                }
            }
            return lastFlowIndex;
        }
        #endregion
    }
}
