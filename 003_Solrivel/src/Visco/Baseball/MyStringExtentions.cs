namespace Solrivel.Visco.Baseball
{
    /// <summary>
    /// string拡張
    /// </summary>
    internal static class MyStringExtentions
    {
        /// <summary>
        /// nullable boolに変換する
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static bool? ToNullableBool(this string value)
        {
            // Anything bool.TryParse rejects, including null, empty or "yes", becomes null rather
            // than throwing, so the caller can tell "unset" from false.
            if (bool.TryParse(value, out bool result))
            {
                return result;
            }
            return null;
        }
    }
}
