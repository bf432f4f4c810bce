/*
 * Gathers the mutable state of one game as plays are analyzed: the team and player-list pairs, the
 * score, runner and earned-run tracking, the ball count and the current half-inning. Pair members
 * are indexed 0 for the top half and 1 for the bottom, and the batting and fielding views swap
 * that index on HalfInning.IsTop. Reset starts a half-inning by rebuilding the per-half-inning
 * objects while keeping Teams, Scores and PlayerListSets. Reset must run before any member that
 * reads HalfInning, which the constructor leaves null.
 */
using System.Collections.Generic;

namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// Analyzer分けする手前の状況を記録する
	/// </summary>
	/// <remarks>アナライザーたちはこのオブジェクトにアクセスするだけで済む。
	/// 面倒なインデックス計算を避けることができる。</remarks>
	public class PlayContext {
		public PlayContext() {
			Run = new RunContext();
			EarnedRun = new EarnedRunContext();
			BallCounts = new BallCounts();
			Scores = new Scores();
			Teams = new[] { new Team(), new Team() };
		}

		/// <summary>
		/// 文脈の再設定
		/// </summary>
		public void Reset(int battingOrder, int timesOfInning, bool halfInningIsTop) {
			// Reset replaces Run, EarnedRun and BallCounts rather than clearing them, so
			// references taken to the old objects keep the previous half-inning's values.
			// BeforeOperateOutCount is not reset and keeps its last value.
			HalfInning = new HalfInning();
			HalfInning.TimesOfInning = timesOfInning;
			HalfInning.IsTop = halfInningIsTop;
			// InitialBattingOrder records the order that opened the half-inning, which IsFirstPlay
			// compares against later.
			HalfInning.InitialBattingOrder = battingOrder;
			BattingOrder = battingOrder;
			Run = new RunContext();
			EarnedRun = new EarnedRunContext();
			BallCounts = new BallCounts();
			PreviousPlayKind = PlayKind.Other;
			CurrentPlayKind = PlayKind.Other;
			IsInTieBreak = false;
			IsBattedAround = false;
			IsHomeRunning = false;
		}

		//基本設定====================
		/// <summary>
		/// 選手リストセット。0が表、1が裏。
		/// </summary>
		public PlayerListSets PlayerListSets {
			get; set;
		}

		/// <summary>
		/// チーム。0が表、1が裏。
		/// </summary>
		public Team[] Teams {
			get; set;
		}

      /// <summary>
      /// 回、半イニング
      /// </summary>
		public HalfInning HalfInning {
			get; set;
		}

		/// <summary>
		/// スコア記録
		/// </summary>
		public Scores Scores {
			get; set;
		}

		/// <summary>
		/// 走者の挙動・記録
		/// </summary>
		public RunContext Run {
			get; set;
		}

		/// <summary>
		/// 自責点のカウント。スコアボード外部で管理する。
		/// </summary>
		public EarnedRunContext EarnedRun {
			get; set;
		}

		/// <summary>
		/// 現在のバッターの打順オーダー。
		/// </summary>
		public int BattingOrder {
			get; set;
		}

		public BallCounts BallCounts {
			get; set;
		}

		/// <summary>
		/// 直前までの単一プレー種類
		/// </summary>
		public PlayKind PreviousPlayKind {
			get; set;
		}

		/// <summary>
		/// Analyzerが使用。
		/// 現在のプレー内容
		/// </summary>
		internal PlayKind CurrentPlayKind {
			get; set;
		}

		/// <summary>
		/// 延長ノーアウト2塁TB中
		/// </summary>
		public bool IsInTieBreak {
			get; set;
		}

		/// <summary>
		/// 回跨ぎあり
		/// </summary>
		public bool IsBattedAround {
			get; set;
		}

		/// <summary>
		/// 本塁打を打っている途中(点数カウント、人数チェック回避など)
		/// </summary>
		public bool IsHomeRunning {
			get; set;
		}

		/// <summary>
		/// ANALYZERが使うことを想定。
		/// アウトの回数を把握し、次の走者操作前と比較するために用いる。
		/// </summary>
		public int BeforeOperateOutCount {
			get; set;
		}

		/// <summary>
		/// 打撃チームを返す
		/// </summary>
		public Team BattingTeam{
			get {
				// Index 0 bats in the top half and index 1 in the bottom. FieldingTeam,
				// BattingListSet and FieldingListSet use the same rule, with the sides swapped for
				// fielding.
				return HalfInning.IsTop ? Teams[0] : Teams[1];
			}
		}

		/// <summary>
		/// 守備チームを返す
		/// </summary>
		public Team FieldingTeam {
			get {
				return HalfInning.IsTop ? Teams[1] : Teams[0];
			}
		}

		/// <summary>
		/// 打者選手リストを返す
		/// </summary>
		public PlayerList BattingPlayers {
			get {
				return BattingListSet.Current;
			}
		}

		/// <summary>
		/// 打者選手リストセットを返す
		/// </summary>
		public PlayerListSet BattingListSet
		{
			get { return HalfInning.IsTop ? PlayerListSets[0] : PlayerListSets[1]; }
		}

		/// <summary>
		/// 守備選手リストを返す
		/// </summary>
		public PlayerList FieldingPlayers 
		{
			get { return FieldingListSet.Current; }
		}

		/// <summary>
		/// 守備選手リストセットを返す
		/// </summary>
		public PlayerListSet FieldingListSet 
		{ 
			get {
				return HalfInning.IsTop ? PlayerListSets[1] : PlayerListSets[0];
			} 
		}

		/// <summary>
		/// 現在のバッターを取得する
		/// </summary>
		public Player Batter {
			get {
				return BattingPlayers.GetPlayerByOrder(BattingOrder);
			}
		}

		/// <summary>
		/// 現在のピッチャーを取得する
		/// </summary>
		public Player Pitcher {
			get {
				return FieldingPlayers.GetPitcher();
			}
		}

		/// <summary>
		/// 現在のキャッチャーを取得する
		/// </summary>
		public Player Catcher {
			get {
				return FieldingPlayers.GetCatcher();
			}
		}

		/// <summary>
		/// 指定したポジションのプレーヤーを取得する
		/// </summary>
		/// <returns>The fielder.</returns>
		/// <param name="position">Position.</param>
		public Player Fielder(int position) {
			return FieldingPlayers.GetPlayerFromPosition(position);
		}

		/// <summary>
		/// 指定した打者順の走者を取得する
		/// </summary>
		/// <param name="order">Order.</param>
		public Player RunnerByOrder(int order) {
			// A base number above 0 counts as being on base. Otherwise null is returned, so an
			// order whose player is not on base yields null.
			int numOfBase = Run.GetNumOfBase(order);
			return numOfBase > 0 ? BattingPlayers.GetPlayerByOrder(order) : null;
		}

		/// <summary>
		/// 指定した塁にいる走者を取得する。
		/// </summary>
		/// <param name="numOfBase">1塁=1</param>
		public List<Player> RunnersByBase(int numOfBase)
		{
			// The list may be empty or hold several players for one base, and RunnerRepeat in
			// PlayVarianceHelper relies on counts above 1.
			List<int> orders = Run.GetBattingOrdersOnBase(numOfBase);
			var players = new List<Player>();
			foreach (var order in orders)
				players.Add(BattingPlayers.GetPlayerByOrder(order));
			return players;
		}

		/// <summary>
		/// 攻撃中のチームのスコア
		/// </summary>
		public int BattingTeamScore
		{
			// Scores is indexed by the same 0/1 rule, so the setter writes into whichever side is
			// batting at the moment of the call.
			get { return HalfInning.IsTop ? Scores[0] : Scores[1]; }
			set
			{
				if (HalfInning.IsTop)
					Scores[0] = value;
				else
					Scores[1] = value;
			}
		}

		/// <summary>
		/// 現在のプレー中のボールカウント数
		/// </summary>
		public int Ball {
			get { return BallCounts.Ball; }
			set { BallCounts.Ball = value; }
		}

		/// <summary>
		/// 現在のプレー中のストライクカウント数
		/// </summary>
		public int Strike {
			get { return this.BallCounts.Strike; }
			set { BallCounts.Strike = value; }
		}

		/// <summary>
		/// 現在のプレー中のアウトカウント数
		/// </summary>
		public int Out {
			get { return this.BallCounts.Out; }
			set { BallCounts.Out = value; }
		}

		/// <summary>
		/// 現在のバッターの打席シリーズ初球かどうか
		/// </summary>
		public bool IsFirstPlay {
			get {
				// True only at a 0-0 count, with no batting around, while the current order is
				// still the one the half-inning began with. For a half-inning opened by order 3, a
				// 0-0 count at order 3 is true, and after moving on to order 4 it is false.
				return Strike == 0 && Ball == 0 && !IsBattedAround && HalfInning.InitialBattingOrder == BattingOrder;
			}
		}

		public int GetPreviousOrder(int prevCount) {
			return PlayerHelper.GetPreviousOrder(BattingOrder, prevCount);
		}

		/// <summary>
		/// PlayerListSetにアクセスする手段
		/// </summary>
		public PlayerLists PlayerLists {
			get {
				return PlayerListSets.ToPlayerLists();
			}
		}

		/// <summary>
		/// 3アウトになったかゲームセッティングを受信した。真なら次のプレーからはおかしくなる。つまりこの試合は終了確定。
		/// Analysisの最初で確認して、真ならもう受け付けない。
		/// </summary>
		public bool IsEnd {
			get {return Out >= 3 || HalfInning.IsGameSetted; }
		}

		//●ディープコピー====================
		public PlayContext Clone() {
			// MemberwiseClone copies the value members, such as BattingOrder, the play kinds, the
			// flags and BeforeOperateOutCount. Each reference member is then replaced with the
			// result of its own Clone call, and HalfInning.Clone also copies its Stats. HalfInning
			// must be set, or this throws.
			var obj = (PlayContext)this.MemberwiseClone();
			obj.PlayerListSets = PlayerListSets.Clone();
			obj.HalfInning = HalfInning.Clone();
			obj.Run = Run.Clone();
			obj.EarnedRun = EarnedRun.Clone();
			obj.BallCounts = BallCounts.Clone();
			obj.Scores = Scores.Clone();
			obj.Teams = new[] { Teams[0].Clone(), Teams[1].Clone() };
			return obj;
		}
	}
}
