/*
 * Option value record holding a Code and a Name in addition to the IValnetiaEntity members;
 * OptionValuesGet both takes and returns it.
 */
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOptionValuesEntity

    public interface IOptionValuesEntity : IValnetiaEntity
	{
		string Code { get; set; }
		string Name { get; set; }
	}

    #endregion IOptionValuesEntity
}
