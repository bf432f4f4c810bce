using System;
using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// Factory for play records, by parsing record text or by creating an empty record of a given
    /// type.
    /// </summary>
    public class PlayRecordHelper
    {
        /// <summary>
        /// Parses the text once as a plain record only to read its type, then parses it again with
        /// the matching subclass. Types that have no subclass get the plain record back.
        /// </summary>
        public static PlayRecord GeneratePlayRecord(string recordString)
        {
            PlayRecord record = new PlayRecord(recordString);

            // Each type here must map to the subclass whose field layout matches the text. A
            // mismatch would misread the type-specific fields.
            switch (record.Type)
            {
                case PlayRecordType.Ball:
                    return new PlayRecordBall(recordString);
                case PlayRecordType.BallIntentional:
                    return new PlayRecordBall(recordString);
                case PlayRecordType.DeadBall:
                    return new PlayRecordDeadBall(recordString);
                case PlayRecordType.Runaway:
                    return new PlayRecordRunaway(recordString);
                case PlayRecordType.Balk:
                    return new PlayRecordBalk(recordString);
                case PlayRecordType.Interfere:
                    return new PlayRecordInterfere(recordString);
                case PlayRecordType.DefInterfere:
                    return new PlayRecordDefInterfere(recordString);
                case PlayRecordType.Advance:
                    return new PlayRecordAdvance(recordString);
                case PlayRecordType.Out:
                    return new PlayRecordOut(recordString);
                case PlayRecordType.MemberChange:
                    return new PlayRecordMemberChange(recordString);
                case PlayRecordType.Kakeen2:
                    return new PlayRecordKakeen2(recordString);
                case PlayRecordType.GameSetInfo:
                    return new PlayRecordGameSetInfo(recordString);
                case PlayRecordType.Tiebreak:
                    return new PlayRecordTiebreak(recordString);
                case PlayRecordType.GameSet:
                    return new PlayRecordGameSet(recordString);
                case PlayRecordType.StrikeLooking:
                case PlayRecordType.StrikeSwing:
                case PlayRecordType.Foul:
                case PlayRecordType.BuntSwing:
                case PlayRecordType.BuntFoul:
                case PlayRecordType.FoulAttack:
                case PlayRecordType.MissOrder:
                default:
                    return record;
            }
        }

        /// <summary>
        /// Returns null for any type not listed here, GameSet included.
        /// </summary>
        public static PlayRecord GeneratePlayRecord(PlayRecordType type)
        {
            switch (type)
            {
                case PlayRecordType.StrikeLooking:
                    return new PlayRecord(type);
                case PlayRecordType.StrikeSwing:
                    return new PlayRecord(type);
                case PlayRecordType.Foul:
                    return new PlayRecord(type);
                case PlayRecordType.Ball:
                    return new PlayRecordBall(type);
                case PlayRecordType.BallIntentional:
                    return new PlayRecordBall(type);
                case PlayRecordType.BuntSwing:
                    return new PlayRecord(type);
                case PlayRecordType.BuntFoul:
                    return new PlayRecord(type);
                case PlayRecordType.DeadBall:
                    return new PlayRecordDeadBall(type);
                case PlayRecordType.Runaway:
                    return new PlayRecordRunaway(type);
                case PlayRecordType.Balk:
                    return new PlayRecordBalk(type);
                case PlayRecordType.Interfere:
                    return new PlayRecordInterfere(type);
                case PlayRecordType.FoulAttack:
                    return new PlayRecord(type);
                case PlayRecordType.MissOrder:
                    return new PlayRecord(type);
                case PlayRecordType.DefInterfere:
                    return new PlayRecordDefInterfere(type);
                case PlayRecordType.Advance:
                    return new PlayRecordAdvance(type);
                case PlayRecordType.Out:
                    return new PlayRecordOut(type);
                case PlayRecordType.MemberChange:
                    return new PlayRecordMemberChange(type);
                case PlayRecordType.Kakeen2:
                    return new PlayRecordKakeen2(type);
                case PlayRecordType.GameSetInfo:
                    return new PlayRecordGameSetInfo(type);
                case PlayRecordType.Tiebreak:
                    return new PlayRecordTiebreak(type);
                default:
                    return null;
            }
        }

        /// <summary>
        /// プレイ記録インスタンスのコレクションを複製します。
        /// </summary>
        /// <param name="records">複製の基となるプレイ記録インスタンスを格納したコレクション。</param>
        /// <returns>プレイ記録インスタンスの複製を格納した新しいコレクション。</returns>
        public static List<PlayRecord> CloneRecords(List<PlayRecord> records)
        {
            // A new list of per-record clones, so changes to the copy do not touch the source list
            // or its records.
            List<PlayRecord> clonedRecords = new List<PlayRecord>();

            foreach (PlayRecord record in records)
            {
                clonedRecords.Add(record.Clone());
            }

            return clonedRecords;
        }
    }
}
