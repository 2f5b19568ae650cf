/*
 * Validates a license through TdmsLicenseProvider on construction; failed validation throws, and a
 * granted license is disposed immediately.
 */
using System.ComponentModel;

using NationalInstruments.Tdms.Internal;

namespace NationalInstruments.Tdms
{
	[LicenseProvider(typeof(TdmsLicenseProvider))]
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class TdmsLicenser
	{
		public TdmsLicenser()
		{
			License license = LicenseManager.Validate(typeof(TdmsLicenser), this);
			license.Dispose();
		}
	}
}
