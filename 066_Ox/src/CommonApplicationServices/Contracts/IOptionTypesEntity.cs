/*
 * Option type record carrying SystemName and Name on top of the IValnetiaEntity members.
 */
using Ox.Sys.JalsaLio.Entity ;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionTypesEntity

    public interface IOptionTypesEntity: IValnetiaEntity
	{
		string SystemName { get; set; }
		string Name { get; set; }
	}

    #endregion

}
