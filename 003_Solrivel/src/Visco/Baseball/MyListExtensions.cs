using System.Collections.Generic;

namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// List拡張
    /// </summary>
    internal static class MyListExtensions
    {
        /// <summary>
        /// nullではない場合にだけ追加
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="list"></param>
        /// <param name="value"></param>
        public static void AddIfNotNull<T>(this List<T> list, T value) where T : class
        {
            // Null values are skipped silently, so callers such as the position log can pass
            // results that may be null without checking first.
            if (value != null)
            {
                list.Add(value);
            }
        }
    }
}
