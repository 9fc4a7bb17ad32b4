/*
 * Numbers the Polyedro web service kinds as integer constants from 1 to 6, and reports the type's
 * name and its default.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    public class PolyedroWSTypeFW
    {
        public const int MenuService = 1;
        public const int MessagesService = 2;
        public const int WidgetAppsService = 3;
        public const int AuthService = 4;
        public const int WorkFlowAppsService = 5;
        public const int ReportServerService = 6;

        public static string GetName()
        {
            return "PolyedroWSTypeFW";
        }

        /// <summary>
        /// Nullable in its signature, yet it always returns MenuService, that is 1.
        /// </summary>
        public static int? GetDefault()
        {
            return PolyedroWSTypeFW.MenuService;
        }
    }
}
