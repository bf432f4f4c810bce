/*
 * Marks a class with the provider type SolrivelLicenseManager creates; one per class, not seen on
 * derived classes.
 */
using System;

namespace Solrivel.Foundation
{
    /// <summary>
    /// ライセンスを検証するプロバイダーの型を指定します。
    /// System.ComponentModel.LicenseProviderAttribute と同じ形です。
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class SolrivelLicenseProviderAttribute : Attribute
    {
        public SolrivelLicenseProviderAttribute(Type licenseProvider)
        {
            // A null type is stored as given, and Validate then throws.
            LicenseProvider = licenseProvider;
        }

        /// <summary>
        /// ライセンスプロバイダーの型。
        /// </summary>
        public Type LicenseProvider { get; }
    }
}
