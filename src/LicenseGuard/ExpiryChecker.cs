/*
 * Throws on first call if now lies 14 or more whole days from a fixed point, before or after.
 */
namespace LicenseGuard
{
	internal class ExpiryChecker
	{
		private static bool hasChecked;

		internal static void CheckExpiry()
		{
			if (!hasChecked)
			{
				// Set before testing, so even after a throw later calls return without checking.
				hasChecked = true;
				int days = System.Math.Abs((System.DateTime.Now - new System.DateTime(2021, 8, 13)).Days);
				if (days >= 14)
				{
					throw new System.Exception(StringResources.StringLookup.GetString(99594));
				}
			}
		}
	}
}
