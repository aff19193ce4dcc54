/*
 * Works out the licence state for a component Guid from a LicenseManager record and caches the
 * result in static flags shared by the whole process. CheckLicense only reads a record that
 * already exists. EvaluateLicenseState and RegisterExtension first create the record if it cannot
 * be loaded, then branch on its code and the days since install. RegisterExtension also shows a
 * dialog, at most once per day count for each control type, using a day number kept under
 * HKEY_CLASSES_ROOT. IsUnregisteredTrial combines flags set by those two methods.
 */
using System;
using Microsoft.Win32;
using DynaPlot.Text;

namespace DataSeries
{
	internal class LicenseChecker
	{
		private static bool hasCheckedInThisSession = false;
		private static bool isLicensed = false;
		private static bool isTrialMode = false;
		private static bool isExtensionRegistered = false;

		/// <summary>
		/// Once a load succeeds, later calls return the cached flag. A failed load leaves
		/// hasCheckedInThisSession false, so the next call tries again. Only code 3 sets
		/// isLicensed, and nothing here clears it.
		/// </summary>
		static internal bool CheckLicense(Guid componentId)
		{	// first call for each session
			if (!hasCheckedInThisSession)
			{
				LicenseManager appData = new LicenseManager(componentId);
				if (appData.TryLoadLicense())
				{
					hasCheckedInThisSession = true;
					if (appData.ReadLicenseCode() == 3)
					{
						isLicensed = true;
					}
				}
			}
			return isLicensed;
		}

		/// <summary>
		/// Code 1 is valid for days 0 to 30 and code 2 for days 0 to 60, inclusive. For example,
		/// day 31 with code 1 returns false and still sets trial mode. Codes 3 to 8 return true,
		/// but only code 3 marks the component as licensed.
		/// </summary>
		static internal bool EvaluateLicenseState(Guid componentId)
		{
			bool result = false;
			LicenseManager appData = new LicenseManager(componentId);
			if (!appData.TryLoadLicense())
			{
				appData.Initialize();
			}
			hasCheckedInThisSession = true;
			int nUsed = appData.GetDaysSinceInstall();
			switch (appData.ReadLicenseCode())
			{
				case 1:
					if (nUsed <= 30 && nUsed >= 0)
					{
						result = true;
					}
					isTrialMode = true;
					break;
				case 2:
					if (nUsed <= 60 && nUsed >= 0)
					{
						result = true;
					}
					isTrialMode = true;
					break;
				case 3:
					result = true;
					isLicensed = true;
					break;
				case 4:
				case 5:
				case 6:
				case 7:
				case 8:
					result = true;
					break;
				default:
					isTrialMode = true;
					break;
			}
			return result;
		}

		static internal void RegisterExtension(Guid componentId, Guid controlTypeId)
		{
			LicenseManager appData = new LicenseManager(componentId);
			// Set before anything else, so IsUnregisteredTrial returns false from now on, whatever
			// the branches below do.
			isExtensionRegistered = true;
			AboutForm nagForm = new AboutForm("");
			if (!appData.TryLoadLicense())
			{
				appData.Initialize();
			}
			hasCheckedInThisSession = true;
			int nUsed = appData.GetDaysSinceInstall();
			appData.GetStatusMessage();
			switch (appData.ReadLicenseCode())
			{
				case 1:
					// A day count past the limit, or a negative one, shows the message on every
					// call and skips the per-day record.
					if (nUsed > 30 || nUsed < 0)
					{
						nagForm.SetMessage(TextShifter.ShiftCharacters("", 2095334473));
						nagForm.ShowDialog();
						return;
					}
					// Shows nUsed + 1, so the install day reads as day 1. If the stored day is 4
					// and nUsed is 5, 5 is written and the dialog shows; a second call on the same
					// day shows nothing.
					nagForm.SetMessage(TextShifter.ShiftCharacters("", 1319864534) + (nUsed + 1) + TextShifter.ShiftCharacters("", 1139713653));
					if (ReadLastShownDay(controlTypeId) != nUsed)
					{
						WriteLastShownDay(nUsed, controlTypeId);
						nagForm.ShowDialog();
					}
					return;
				case 2:
					if (nUsed > 60 || nUsed < 0)
					{
						nagForm.SetMessage(TextShifter.ShiftCharacters("", 304490449));
						nagForm.ShowDialog();
						return;
					}
					nagForm.SetMessage(TextShifter.ShiftCharacters("", 1837753502) + (nUsed + 1) + TextShifter.ShiftCharacters("", 740662079));
					if (ReadLastShownDay(controlTypeId) != nUsed)
					{
						WriteLastShownDay(nUsed, controlTypeId);
						nagForm.ShowDialog();
					}
					return;
				case 3:
					isLicensed = true;
					return;
				// Code 4 shows nothing. Codes 5 to 8 fall to the default branch and get a dialog,
				// although EvaluateLicenseState accepts them.
				case 4:
					return;
				default:
					nagForm.SetMessage(TextShifter.ShiftCharacters("", 1630186078));
					nagForm.ShowDialog();
					return;
			}
		}

		/// <summary>
		/// The key path is a fixed prefix plus the formatted control Guid, so each control type
		/// keeps its own day number.
		/// </summary>
		private static void WriteLastShownDay(int nUsed, Guid controlTypeId)
		{
			string keyPath = LicenseManager.FormatGuid(controlTypeId);
			keyPath = TextShifter.ShiftCharacters("", 1428650980) + keyPath;
			RegistryHelper.WriteInt(Registry.ClassesRoot, keyPath, TextShifter.ShiftCharacters("", 1615622874), nUsed);
		}

		/// <summary>
		/// The result is only compared with the current day count in RegisterExtension; when the
		/// read fails, its value is whatever TryReadInt leaves in the out parameter.
		/// </summary>
		private static int ReadLastShownDay(Guid controlTypeId)
		{
			string keyPath = LicenseManager.FormatGuid(controlTypeId);
			keyPath = TextShifter.ShiftCharacters("", 346515951) + keyPath;
			int lastDay = -1;
			RegistryHelper.TryReadInt(Registry.ClassesRoot, keyPath, TextShifter.ShiftCharacters("", 919153110), out lastDay);
			return lastDay;
		}

		/// <summary>
		/// isTrialMode is set only by EvaluateLicenseState, so this needs that call and no
		/// RegisterExtension call in this process.
		/// </summary>
		static internal bool IsUnregisteredTrial()
		{
			return isTrialMode && !isExtensionRegistered;
		}
	}
}
