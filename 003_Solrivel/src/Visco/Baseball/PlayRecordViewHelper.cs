using System;
using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレイ記録表示ヘルパー
    /// </summary>
    public class PlayRecordViewHelper
    {
        /// <summary>
        /// プレイ記録のリストを、表示に適した形で取得する
        /// </summary>
        /// <param name="context"></param>
        /// <param name="records"></param>
        /// <returns></returns>
        public static List<PlayRecordView> GetViewRecords(PlayContext context,
            List<PlayRecord> records)
        {
            List<PlayRecordView> viewRecords = new List<PlayRecordView>();
            bool detectedVariance = false;
            int? previousBatter = null;
            PlayRecordView kakeen2View = null;
            // The controller mutates the shared context, so the before and after snapshots must be
            // cloned around each Play call.
            PlayController playController = new PlayController(context);

            for (int i = 0; i < records.Count; i++)
            {
                PlayRecord record = records[i];
                PlayRecordView view = new PlayRecordView();

                // プレイ前の情報
                view.BeforeCounts = context.BallCounts.Clone();
                view.BeforeRun = context.Run.Clone();

                // 基本情報
                view.TargetIsBatter = record.TargetKind == PlayTargetKind.Batter;
                view.BattingOrder = record.BattingOrder;

                // プレイを実行し、結果を取得する
                PlayResult result = playController.Play(record);
                // Only the first inconsistency adds one invalid marker row; later variances add
                // nothing more.
                if (result.Variances.Count > 0 && !detectedVariance)
                {
                    // 最初に発生した場合
                    // 無効記録を登録する
                    detectedVariance = true;
                    viewRecords.Add(GetInvalidView());
                }

                // プレイ後の情報
                view.AfterCounts = context.BallCounts.Clone();
                view.AfterRun = context.Run.Clone();

                // 表示情報
                view.Record = record;
                view.RecordIndex = i;
                view.PlayDesc = record.GetShortDescription();
                view.PlayResult = result;
                view.PreviousBatter = previousBatter;
                // Batter is null when this row repeats the previous batter, so previousBatter
                // keeps the last distinct batter order.
                if (view.Batter.HasValue)
                {
                    previousBatter = view.Batter.Value;
                }

                // 攻撃結果の場合は、後続の進塁プレイを紐付けるために保持する
                if (record.Type == PlayRecordType.Kakeen2)
                {
                    kakeen2View = view;
                }
                else if (kakeen2View != null && record.Type == PlayRecordType.Advance)
                {
                    // 進塁プレイの場合
                    PlayRecordAdvance adv = new PlayRecordAdvance(record.ToRecordString());
                    if (adv.Reason == AdvanceReason.NormalAdvance
                        || adv.Reason == AdvanceReason.Honruida_ExtraAdv)
                    {
                        // 攻撃結果の打者に関連する進塁の場合、紐付ける
                        if (kakeen2View.BattingOrder == adv.RelatedBatter && !adv.Continue)
                        {
                            view.IsRelatedAdvance = true;
                            view.RelatedAdvanceIndex = kakeen2View.RecordIndex;

                            if (!kakeen2View.HasRelatedAdvance)
                            {
                                kakeen2View.HasRelatedAdvance = true;
                            }
                        }
                    }
                }

                viewRecords.Add(view);
            }
            return viewRecords;
        }

        /// <summary>
        /// 無効記録を生成して取得する
        /// </summary>
        /// <returns></returns>
        private static PlayRecordView GetInvalidView()
        {
            PlayRecordView view = new PlayRecordView();
            // -1 marks a row that has no source record and does not index into records.
            view.RecordIndex = -1;
            view.IsInvalid = true;
            view.PlayDesc = "(前後のプレイに矛盾あり)";
            return view;
        }
    }
}
