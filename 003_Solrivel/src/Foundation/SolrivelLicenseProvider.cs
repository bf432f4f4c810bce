/*
 * Returns no license for any type or context, so SolrivelLicenseManager.Validate throws
 * LicenseException for every class naming this provider.
 */
using System;
using System.ComponentModel;

namespace Solrivel.Foundation
{
    /// <summary>
    /// Solrivel製品のライセンスを提供します。
    /// 製品にはライセンスもキーも同梱されないため、ライセンスは見つからず null を返します。
    /// </summary>
    public class SolrivelLicenseProvider : LicenseProvider
    {
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            return null;
        }
    }
}
