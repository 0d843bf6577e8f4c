/*
 * Builds a two-column table, an integer column then a string column, named through the string
 * lookup, after running the expiry check.
 */
using LicenseGuard;
using StringResources;

namespace PLCAP
{
	public class ItemTable : SqlDataTableBase
	{
        public ItemTable()
        {
            // Only the first check in a process can throw.
            ExpiryChecker.CheckExpiry();
            TableName = StringLookup.GetString(11874);
            Columns.Add(new System.Data.DataColumn(StringLookup.GetString(10978), typeof(int), null, System.Data.MappingType.Element));
            Columns.Add(new System.Data.DataColumn(StringLookup.GetString(11044), typeof(string), null, System.Data.MappingType.Element));
        }
    }
}
