// Stand-in for the maker's licence manager, which can't be had here. It grants no licence:
// every check made through LicenseProviderBase ends in a LicenseException.
using System;
using System.ComponentModel;

namespace NationalInstruments.Restricted
{
    /// <summary>
    /// Kinds of licence the maker's licence manager knows.
    /// </summary>
    public enum LicenseType
    {
        Beta,
        Release,
        Evaluation,
    }

    /// <summary>
    /// Features the maker's licence manager licenses.
    /// </summary>
    public enum LicenseManagerFeature
    {
        Measurements,
    }

    /// <summary>
    /// Base of the licence providers named by LicenseProviderAttribute. The licence manager that
    /// would grant the licence is not here, so GetLicense refuses every request; derived
    /// providers cannot change that.
    /// </summary>
    public abstract class LicenseProviderBase : LicenseProvider
    {
        /// <summary>
        /// The licence the provider asks for.
        /// </summary>
        public abstract LicenseBase License { get; }

        public sealed override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            if (allowExceptions)
            {
                throw new LicenseException(type, instance, String.Format("No licence for {0} can be granted: the licence manager is not available.", type));
            }

            return null;
        }
    }

    /// <summary>
    /// Base of the licences. Dispose holds nothing, so the same instance may be disposed often.
    /// </summary>
    public abstract class LicenseBase : License
    {
        public override string LicenseKey
        {
            get { return null; }
        }

        public override void Dispose()
        {
        }

        /// <summary>
        /// Tells whether, walking the call stack out of the licensed type, the step from
        /// currentType to nextType leaves it, so that nextType is the caller.
        /// </summary>
        protected virtual bool IsCallingAssembly(Type currentType, Type nextType, Type licensedType)
        {
            return currentType == licensedType && nextType != licensedType;
        }

        /// <summary>
        /// As IsCallingAssembly, comparing the assemblies of the types rather than the types.
        /// </summary>
        protected static bool IsCallingAssemblyUsingAssemblyCompare(Type currentType, Type nextType, Type licensedType)
        {
            return currentType.Assembly == licensedType.Assembly && nextType.Assembly != licensedType.Assembly;
        }
    }

    /// <summary>
    /// A licence of the release or evaluation ring. Never valid here.
    /// </summary>
    public class EvalReleaseLicense : LicenseBase
    {
        protected EvalReleaseLicense(string[] releaseLicenseRing, string[] evalLicenseRing, string featureName,
            int majorVersion, int minorVersion, int maintVersion, bool debugAllowed)
        {
        }
    }

    /// <summary>
    /// A licence of the beta ring, limited to a date window. Never valid here.
    /// </summary>
    public class BetaLicense : LicenseBase
    {
        protected BetaLicense(string[] betaLicenseRing, string featureName, int majorVersion, int minorVersion,
            int maintVersion, DateTime startDate, DateTime expireDate, bool debugAllowed)
        {
        }
    }
}
