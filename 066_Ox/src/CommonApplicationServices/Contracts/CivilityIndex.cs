/*
 * Courtesy titles stored as a short; None, at 0, is the default.
 */
using System;

namespace Ox.CommonApplicationServices.Contracts
{
	[Serializable]
	public enum CivilityIndex : short
	{
		None = 0,
		Mr = 1,
		Mrs = 2,
		Ms = 3
	}
}
