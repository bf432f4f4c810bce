/*
 * Reads the provider type that a class's SolrivelLicenseProviderAttribute names, creates that
 * provider and asks it for a license in the current LicenseManager context, throwing
 * LicenseException when none comes back.
 */
using System;
using System.ComponentModel;

namespace Solrivel.Foundation
{
    /// <summary>
    /// System.ComponentModel.LicenseManager と同じ手順で、
    /// SolrivelLicenseProviderAttribute の示すプロバイダーにライセンスを求めます。
    /// </summary>
    public static class SolrivelLicenseManager
    {
        /// <summary>
        /// 型に有効なライセンスがあるかを検証します。ない場合は LicenseException をスローします。
        /// </summary>
        public static License Validate(Type type, object instance)
        {
            var attribute = (SolrivelLicenseProviderAttribute)Attribute.GetCustomAttribute(type, typeof(SolrivelLicenseProviderAttribute));
            License license = null;
            if (attribute != null && attribute.LicenseProvider != null)
            {
                // The provider type needs a public parameterless constructor, and it must derive
                // from LicenseProvider or this cast throws.
                var provider = (LicenseProvider)Activator.CreateInstance(attribute.LicenseProvider);
                license = provider.GetLicense(LicenseManager.CurrentContext, type, instance, true);
            }
            // A missing attribute, a null provider type or a provider returning null all end here.
            if (license == null)
            {
                throw new LicenseException(type, instance);
            }
            return license;
        }
    }
}
