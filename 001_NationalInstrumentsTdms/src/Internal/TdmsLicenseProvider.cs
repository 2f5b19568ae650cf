/*
 * Supplies the license object for the TDMS feature. The constructor builds an evaluation/release
 * license for the measurements feature through a virtual factory, License hands that object out,
 * and Dispose releases it. Two private nested license classes forward their arguments to the base
 * license types and override IsCallingAssembly to use assembly comparison. The ring arrays and
 * feature name are computed once from enum member names and passed to the factories.
 */
using System;
using System.ComponentModel.Design;
using System.ComponentModel;
using NationalInstruments.Restricted;

namespace NationalInstruments.Tdms.Internal
{
    /// <summary>
    /// A license provider for the TDMS feature.
    /// </summary>
    internal class TdmsLicenseProvider : LicenseProviderBase, IDisposable
    {
        #region Static Members

        /// <summary>
        /// Each ring is a one-element array holding an enum member's name, e.g.
        /// LicenseType.Release.ToString() yields "Release"; the arrays are static, so every
        /// provider instance shares them.
        /// </summary>
        private static readonly string[] BetaLicenseRing = new string[] {LicenseType.Beta.ToString()};
        private static readonly string[] ReleaseLicenseRing = new string[] { LicenseType.Release.ToString() };
        private static readonly string[] EvalLicenseRing = new string[] { LicenseType.Evaluation.ToString() };
        private static readonly string FeatureName = LicenseManagerFeature.Measurements.ToString();

        #endregion

        #region Private Data Members

        /// <summary>
        /// Passed as the debugAllowed argument to the license factory; being a const, its value is
        /// compiled into that call.
        /// </summary>
        private const bool DebugAllowed = true;        

        private LicenseBase _license;

        #endregion

        /// <summary>
        /// Because the constructor calls the virtual GetEvalReleaseLicense, an override in a
        /// subclass runs before that subclass's own constructor body. The numbers 12, 0 and 0 are
        /// passed as the major, minor and maintenance versions.
        /// </summary>
        public TdmsLicenseProvider()
        {
            _license = GetEvalReleaseLicense(ReleaseLicenseRing, EvalLicenseRing, FeatureName,
                12, 0, 0, DebugAllowed);
        }

        /// <summary>
        /// Returns null once Dispose has run.
        /// </summary>
        public override LicenseBase License
        {
            get
            {               
                return _license;
            }
        }

        /// <summary>
        /// The null check and the reset to null make a second Dispose call skip the license;
        /// GC.SuppressFinalize tells the runtime not to run a finalizer for this instance.
        /// </summary>
        public void Dispose()
        {
            if (_license != null)
            {
                _license.Dispose();
                _license = null;
            }

            GC.SuppressFinalize(this);
        }

        #region Protected Methods

        /// <summary>
        /// Virtual factory for a beta license with a start and expiry date, so a subclass can
        /// return a different LicenseBase.
        /// </summary>
        protected virtual LicenseBase GetBetaLicense(string[] betaLicenseRing, string featureName,
            int majorVersion, int minorVersion, int maintVersion, DateTime startDate, DateTime expireDate, bool debugAllowed)
        {

            return new TdmsBetaLicense(betaLicenseRing, featureName,
                majorVersion, minorVersion, maintVersion, startDate, expireDate, debugAllowed);

        }

        protected virtual LicenseBase GetEvalReleaseLicense(string[] releaseLicenseRing, string[] evalLicenseRing,
            string featureName, int majorVersion, int minorVersion, int maintVersion, bool debugAllowed)
        {
            return new TdmsEvalReleaseLicense(releaseLicenseRing, evalLicenseRing, featureName,
                majorVersion, minorVersion, maintVersion, debugAllowed);
        }

        #endregion

        #region Private Classes       

        /// <summary>
        /// Both nested license classes only forward their constructor arguments and route the
        /// calling-assembly check to IsCallingAssemblyUsingAssemblyCompare with the same three
        /// types.
        /// </summary>
        private class TdmsBetaLicense : BetaLicense
        {
            public TdmsBetaLicense(string[] betaLicenseRing, string featureName,
                int majorVersion, int minorVersion, int maintVersion, DateTime startDate, DateTime expireDate, bool debugAllowed)
                : base(betaLicenseRing, featureName, majorVersion, minorVersion, maintVersion, startDate, expireDate, debugAllowed)
            { }

            protected override bool IsCallingAssembly(Type currentType, Type nextType, Type licensedType)
            {
                return IsCallingAssemblyUsingAssemblyCompare(currentType, nextType, licensedType);
            }
        }

        private class TdmsEvalReleaseLicense : EvalReleaseLicense
        {
            public TdmsEvalReleaseLicense(string[] releaseLicenseRing, string[] evalLicenseRing, string featureName,
                int majorVersion, int minorVersion, int maintVersion, bool debugAllowed)
                : base(releaseLicenseRing, evalLicenseRing, featureName, majorVersion, minorVersion, maintVersion, debugAllowed)
            { }

            protected override bool IsCallingAssembly(Type currentType, Type nextType, Type licensedType)
            {
                return IsCallingAssemblyUsingAssemblyCompare(currentType, nextType, licensedType);
            }
        }

        #endregion
    }
}
