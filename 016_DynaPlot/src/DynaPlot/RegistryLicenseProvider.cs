using System;
using System.Windows.Forms;
using System.ComponentModel;
using Microsoft.Win32;
using DataSeries;

namespace DynaPlot
{
	//--------------------------------------------------------------------------
/// <summary>
/// The LicenseProvider class that produces a RegistryLicenseProvider license.
/// </summary>
	internal class RegistryLicenseProvider : LicenseProvider
	{
		public override License GetLicense(LicenseContext context, Type type, Object instance, bool allowExceptions)
		{
			switch (context.UsageMode)
			{
				case LicenseUsageMode.Designtime:
					if (LicenseChecker.EvaluateLicenseState(DynaPlot.ComponentId))
					{
						return new RegLicense(this, type);
					}

					else
					{
						return null;
					}

				default:
					return new RuntimeRegLicense(this, type, instance);
			}
		}

		//---------------------------------------------------------------------------------
		/// <summary>
		/// The License class that acts as a vehicle for the 
		/// type we're licensing.
		/// </summary>
		private class RegLicense : License
		{
			private RegistryLicenseProvider provider;
			private Type type;
			public RegLicense(RegistryLicenseProvider provider, Type type)
			{
				this.provider = provider;
				this.type = type;
			}

			public override string LicenseKey
			{
				// The LicenseKey simply exposes the full name
				// of the licensed type to the outside world.
				get {return type.FullName;}
			}

			public override void Dispose()
			{
			}
		}

		private class RuntimeRegLicense : License
		{
			private RegistryLicenseProvider provider;
			private Type type;
			private Object instance;
			public RuntimeRegLicense(RegistryLicenseProvider provider, Type type, Object instance)
			{
				this.provider = provider;
				this.type = type;
				this.instance = instance;
			}

			public override string LicenseKey
			{
				get {return type.FullName;}
			}

			public override void Dispose()
			{
			}
		}
	}
}
