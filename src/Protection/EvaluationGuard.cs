/*
 * Throws on the first call if today is fourteen or more days from a fixed date.
 */
namespace Protection
{
	using System;
	
	
	internal class EvaluationGuard
	{
		private static bool checkedOnce;
		
		internal static void EnsureNotExpired()
		{
			if (!checkedOnce)
			{
				// Set first, so later calls skip the check even after it throws.
				checkedOnce = true;
				if (Math.Abs((DateTime.Now - new DateTime(2021, 8, 17)).Days) >= 14)
				{
					throw new Exception(ObfuscatedStrings.StringDecoder.Decode(99328));
				}
			}
		}
	}
}
