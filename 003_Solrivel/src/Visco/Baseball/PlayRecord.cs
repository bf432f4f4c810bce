using System;
using System.Linq;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// プレイ記録
    /// </summary>
    public class PlayRecord
    {
        /// <summary>
        /// 種別
        /// </summary>
        private PlayRecordType _type;

        /// <summary>
        /// 打順
        /// ゲームセットの場合は対象外
        /// </summary>
        public int BattingOrder;
        
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type"></param>
        public PlayRecord(PlayRecordType type)
        {
            this.Type = type;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="recordString"></param>
        public PlayRecord(string recordString)
            : this(recordString.Split(','))
        {
            // Split has already run by this point, so an empty string first fails in the chained
            // constructor's length check; this test is reached only for non-empty input.
            if (recordString.Length == 0)
            {
                throw new ArgumentException("Specified string is empty.");
            }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="recordValues"></param>
        public PlayRecord(string[] recordValues)
        {
            // A record needs at least batting order and type; extra fields are left for subclasses
            // to read.
            if (recordValues.Length < 2)
            {
                throw new ArgumentException("Specified record values is invalid.");
            }
            // int.Parse throws FormatException on non-numeric fields; the type value is cast to
            // the enum without a range check.
            this.BattingOrder = int.Parse(recordValues[0]);
            this.Type = (PlayRecordType)int.Parse(recordValues[1]);
        }

        /// <summary>
        /// プロパティ: 種別
        /// </summary>
        public virtual PlayRecordType Type
        {
            get { return _type; }
            set { _type = value; }
        }

        /// <summary>
        /// プロパティ: 内容の対象
        /// </summary>
        public virtual PlayTargetKind TargetKind
        {
            get { return PlayTargetKind.Batter; }
        }

        /// <summary>
        /// プロパティ: 記録文字列
        /// </summary>
        /// <returns></returns>
        public virtual string ToRecordString()
        {
            // The field order, batting order then type, must match the parsing constructor so
            // records round-trip.
            string separator = ",";
            return string.Join(
                separator,
                this.BattingOrder,
                (int)this.Type
                );
        }

        /// <summary>
        /// プロパティ: 簡易記録文字列
        /// </summary>
        /// <returns></returns>
        public virtual string GetShortDescription()
        {
            switch (this.Type)
            {
                case PlayRecordType.StrikeLooking:
                    return "ストライク(見逃し)";
                case PlayRecordType.StrikeSwing:
                    return "ストライク(空振り)";
                case PlayRecordType.Foul:
                    return "ファウル";
                case PlayRecordType.BuntSwing:
                    return "バント失敗(空振り)";
                case PlayRecordType.BuntFoul:
                    return "バント失敗(ファウル)";
                case PlayRecordType.FoulAttack:
                    return "反則打球";
                case PlayRecordType.MissOrder:
                    return "打順間違い";
                default:
                    // Types without a short text give null; subclasses override to describe their
                    // own fields.
                    return null;
            }
        }

        /// <summary>
        /// クローンする
        /// </summary>
        /// <returns></returns>
        public PlayRecord Clone()
        {
            // Cloning goes through the record string, so any field that ToRecordString leaves out
            // is lost in the copy.
            return PlayRecordHelper.GeneratePlayRecord(this.ToRecordString());
        }
    }
}
