/*
 * Gives the name of the table that holds value rows and the column name behind each scalar slot,
 * as constants. The name-based access in the ExtensibleEntity partial maps between configuration
 * names and slots through column names like these. There, PropNameDb returns a descriptor's
 * PropertyDBMapDescriptor.FieldName, and DescriptorProvider.Instance maps that column back to a
 * property. A slot can be reached by configuration name only when its descriptor is bound to one
 * of these columns. Every constant except TableName has a constant of the same name in
 * Informations, which holds the property name instead of the column.
 */
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_Extendibility
{
    public partial class AttributiEstesiValoriCO
    {
        public static class DatabaseInformations
        {
            /// <summary>
            /// Every column constant below starts with the CO5L_ prefix, so it can be told apart
            /// when it appears next to columns of other tables.
            /// </summary>
            public const string TableName = "CO5L_ATTRIBUTIDEN";
            /// <summary>
            /// Alf columns back the thirty string slots, each capped by MaxTextLengthAttribute(40)
            /// in the partial that declares the slots.
            /// </summary>
            public const string Alf1 = "CO5L_ALF1";
            public const string Alf10 = "CO5L_ALF10";
            public const string Alf11 = "CO5L_ALF11";
            public const string Alf12 = "CO5L_ALF12";
            public const string Alf13 = "CO5L_ALF13";
            public const string Alf14 = "CO5L_ALF14";
            public const string Alf15 = "CO5L_ALF15";
            public const string Alf16 = "CO5L_ALF16";
            public const string Alf17 = "CO5L_ALF17";
            public const string Alf18 = "CO5L_ALF18";
            public const string Alf19 = "CO5L_ALF19";
            /// <summary>
            /// The constants follow string sort order, so Alf2 comes after Alf19. Their position
            /// has no effect on their values.
            /// </summary>
            public const string Alf2 = "CO5L_ALF2";
            public const string Alf20 = "CO5L_ALF20";
            public const string Alf21 = "CO5L_ALF21";
            public const string Alf22 = "CO5L_ALF22";
            public const string Alf23 = "CO5L_ALF23";
            public const string Alf24 = "CO5L_ALF24";
            public const string Alf25 = "CO5L_ALF25";
            public const string Alf26 = "CO5L_ALF26";
            public const string Alf27 = "CO5L_ALF27";
            public const string Alf28 = "CO5L_ALF28";
            public const string Alf29 = "CO5L_ALF29";
            public const string Alf3 = "CO5L_ALF3";
            public const string Alf30 = "CO5L_ALF30";
            public const string Alf4 = "CO5L_ALF4";
            public const string Alf5 = "CO5L_ALF5";
            public const string Alf6 = "CO5L_ALF6";
            public const string Alf7 = "CO5L_ALF7";
            public const string Alf8 = "CO5L_ALF8";
            public const string Alf9 = "CO5L_ALF9";
            /// <summary>
            /// This is the key column. Its name is CO5L_GUID, not CO5L_CO5LGUID, so a column name
            /// cannot be built by upper-casing a property name and adding the prefix.
            /// </summary>
            public const string Co5lGuid = "CO5L_GUID";
            /// <summary>
            /// Data columns back thirty nullable DateTime slots. ValidateType does not check them.
            /// </summary>
            public const string Data1 = "CO5L_DATA1";
            public const string Data10 = "CO5L_DATA10";
            public const string Data11 = "CO5L_DATA11";
            public const string Data12 = "CO5L_DATA12";
            public const string Data13 = "CO5L_DATA13";
            public const string Data14 = "CO5L_DATA14";
            public const string Data15 = "CO5L_DATA15";
            public const string Data16 = "CO5L_DATA16";
            public const string Data17 = "CO5L_DATA17";
            public const string Data18 = "CO5L_DATA18";
            public const string Data19 = "CO5L_DATA19";
            public const string Data2 = "CO5L_DATA2";
            public const string Data20 = "CO5L_DATA20";
            public const string Data21 = "CO5L_DATA21";
            public const string Data22 = "CO5L_DATA22";
            public const string Data23 = "CO5L_DATA23";
            public const string Data24 = "CO5L_DATA24";
            public const string Data25 = "CO5L_DATA25";
            public const string Data26 = "CO5L_DATA26";
            public const string Data27 = "CO5L_DATA27";
            public const string Data28 = "CO5L_DATA28";
            public const string Data29 = "CO5L_DATA29";
            public const string Data3 = "CO5L_DATA3";
            public const string Data30 = "CO5L_DATA30";
            public const string Data4 = "CO5L_DATA4";
            public const string Data5 = "CO5L_DATA5";
            public const string Data6 = "CO5L_DATA6";
            public const string Data7 = "CO5L_DATA7";
            public const string Data8 = "CO5L_DATA8";
            public const string Data9 = "CO5L_DATA9";
            /// <summary>
            /// The subtype id column. The SottoTipo setter fills the property behind it from the
            /// related entity's Idstipo value, and writes 0 when SottoTipo is cleared.
            /// </summary>
            public const string IdstipoCo5h = "CO5L_IDSTIPO_CO5H";
            /// <summary>
            /// The attribute-type id column. The Tipo setter fills the property behind it, and
            /// RootDescriptor picks the configuration for name-based access from that property.
            /// </summary>
            public const string IdtipoCo5a = "CO5L_IDTIPO_CO5A";
            /// <summary>
            /// Note columns back ten long-text slots, each capped by MaxTextLengthAttribute(4000).
            /// </summary>
            public const string Note1 = "CO5L_NOTE1";
            public const string Note10 = "CO5L_NOTE10";
            public const string Note2 = "CO5L_NOTE2";
            public const string Note3 = "CO5L_NOTE3";
            public const string Note4 = "CO5L_NOTE4";
            public const string Note5 = "CO5L_NOTE5";
            public const string Note6 = "CO5L_NOTE6";
            public const string Note7 = "CO5L_NOTE7";
            public const string Note8 = "CO5L_NOTE8";
            public const string Note9 = "CO5L_NOTE9";
            /// <summary>
            /// Num columns back thirty nullable decimal slots, each marked
            /// WellFormedNumberAttribute(17, 6).
            /// </summary>
            public const string Num1 = "CO5L_NUM1";
            public const string Num10 = "CO5L_NUM10";
            public const string Num11 = "CO5L_NUM11";
            public const string Num12 = "CO5L_NUM12";
            public const string Num13 = "CO5L_NUM13";
            public const string Num14 = "CO5L_NUM14";
            public const string Num15 = "CO5L_NUM15";
            public const string Num16 = "CO5L_NUM16";
            public const string Num17 = "CO5L_NUM17";
            public const string Num18 = "CO5L_NUM18";
            public const string Num19 = "CO5L_NUM19";
            public const string Num2 = "CO5L_NUM2";
            public const string Num20 = "CO5L_NUM20";
            public const string Num21 = "CO5L_NUM21";
            public const string Num22 = "CO5L_NUM22";
            public const string Num23 = "CO5L_NUM23";
            public const string Num24 = "CO5L_NUM24";
            public const string Num25 = "CO5L_NUM25";
            public const string Num26 = "CO5L_NUM26";
            public const string Num27 = "CO5L_NUM27";
            public const string Num28 = "CO5L_NUM28";
            public const string Num29 = "CO5L_NUM29";
            public const string Num3 = "CO5L_NUM3";
            public const string Num30 = "CO5L_NUM30";
            public const string Num4 = "CO5L_NUM4";
            public const string Num5 = "CO5L_NUM5";
            public const string Num6 = "CO5L_NUM6";
            public const string Num7 = "CO5L_NUM7";
            public const string Num8 = "CO5L_NUM8";
            /// <summary>
            /// The list ends with Num9 because of the sort order. Adding a slot means adding
            /// matching constants here and in Informations as well as a property in the slot
            /// partial.
            /// </summary>
            public const string Num9 = "CO5L_NUM9";
        }
    }
}
