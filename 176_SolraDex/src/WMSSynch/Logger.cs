namespace WMSSynch
{
	class Logger
	{
		public static NLog.Logger Log = NLog.LogManager.GetLogger("Jalvotro.WMSSynch");
	}
}
