/*
 * Lists the entity name, the entity set name and the CLR property names of a value row as
 * constants, so code can name a slot without a string literal. The values are the same strings the
 * slot setters pass to OnPropertyChanging and OnPropertyChanged. GetProperty looks up the same
 * names by reflection once a column has been mapped back to a property. Unlike
 * DatabaseInformations, this class also names the SottoTipo and Tipo navigation properties, which
 * have no column of their own. Their ids live in IdstipoCo5h and IdtipoCo5a.
 */
namespace SolraDex.Alyante.CO_Extendibility
{
    public partial class AttributiEstesiValoriCO
    {
        public static class Informations
        {
            /// <summary>
            /// Matches the class name, and also the entity name string passed to every
            /// AlyCEValidationResult in the ExtensibleEntity partial.
            /// </summary>
            public const string EntityName = "AttributiEstesiValoriCO";
            /// <summary>
            /// The entity set name is the entity name plus the Set suffix.
            /// </summary>
            public const string EntitySetName = "AttributiEstesiValoriCOSet";
            /// <summary>
            /// Slot names are fixed. The user-facing attribute names come from the configuration
            /// descriptors and reach these slots through their column, never by matching this text.
            /// </summary>
            public const string Alf1 = "Alf1";
            public const string Alf10 = "Alf10";
            public const string Alf11 = "Alf11";
            public const string Alf12 = "Alf12";
            public const string Alf13 = "Alf13";
            public const string Alf14 = "Alf14";
            public const string Alf15 = "Alf15";
            public const string Alf16 = "Alf16";
            public const string Alf17 = "Alf17";
            public const string Alf18 = "Alf18";
            public const string Alf19 = "Alf19";
            /// <summary>
            /// The constants follow string sort order, so Alf2 comes after Alf19. Their position
            /// has no effect on their values.
            /// </summary>
            public const string Alf2 = "Alf2";
            public const string Alf20 = "Alf20";
            public const string Alf21 = "Alf21";
            public const string Alf22 = "Alf22";
            public const string Alf23 = "Alf23";
            public const string Alf24 = "Alf24";
            public const string Alf25 = "Alf25";
            public const string Alf26 = "Alf26";
            public const string Alf27 = "Alf27";
            public const string Alf28 = "Alf28";
            public const string Alf29 = "Alf29";
            public const string Alf3 = "Alf3";
            public const string Alf30 = "Alf30";
            public const string Alf4 = "Alf4";
            public const string Alf5 = "Alf5";
            public const string Alf6 = "Alf6";
            public const string Alf7 = "Alf7";
            public const string Alf8 = "Alf8";
            public const string Alf9 = "Alf9";
            /// <summary>
            /// Names the key property that Equals, GetHashCode and AttributiEstesiValoriCOKey read.
            /// </summary>
            public const string Co5lGuid = "Co5lGuid";
            /// <summary>
            /// Names the thirty nullable DateTime slots, which carry no validation attribute and
            /// pass ValidateType unchecked.
            /// </summary>
            public const string Data1 = "Data1";
            public const string Data10 = "Data10";
            public const string Data11 = "Data11";
            public const string Data12 = "Data12";
            public const string Data13 = "Data13";
            public const string Data14 = "Data14";
            public const string Data15 = "Data15";
            public const string Data16 = "Data16";
            public const string Data17 = "Data17";
            public const string Data18 = "Data18";
            public const string Data19 = "Data19";
            public const string Data2 = "Data2";
            public const string Data20 = "Data20";
            public const string Data21 = "Data21";
            public const string Data22 = "Data22";
            public const string Data23 = "Data23";
            public const string Data24 = "Data24";
            public const string Data25 = "Data25";
            public const string Data26 = "Data26";
            public const string Data27 = "Data27";
            public const string Data28 = "Data28";
            public const string Data29 = "Data29";
            public const string Data3 = "Data3";
            public const string Data30 = "Data30";
            public const string Data4 = "Data4";
            public const string Data5 = "Data5";
            public const string Data6 = "Data6";
            public const string Data7 = "Data7";
            public const string Data8 = "Data8";
            public const string Data9 = "Data9";
            /// <summary>
            /// Names the two internal id properties with private setters. The SottoTipo and Tipo
            /// setters write them, and RootDescriptor reads IdtipoCo5a.
            /// </summary>
            public const string IdstipoCo5h = "IdstipoCo5h";
            public const string IdtipoCo5a = "IdtipoCo5a";
            /// <summary>
            /// Names the ten long-text slots, each capped at 4000 characters.
            /// </summary>
            public const string Note1 = "Note1";
            public const string Note10 = "Note10";
            public const string Note2 = "Note2";
            public const string Note3 = "Note3";
            public const string Note4 = "Note4";
            public const string Note5 = "Note5";
            public const string Note6 = "Note6";
            public const string Note7 = "Note7";
            public const string Note8 = "Note8";
            public const string Note9 = "Note9";
            /// <summary>
            /// Names the thirty nullable decimal slots.
            /// </summary>
            public const string Num1 = "Num1";
            public const string Num10 = "Num10";
            public const string Num11 = "Num11";
            public const string Num12 = "Num12";
            public const string Num13 = "Num13";
            public const string Num14 = "Num14";
            public const string Num15 = "Num15";
            public const string Num16 = "Num16";
            public const string Num17 = "Num17";
            public const string Num18 = "Num18";
            public const string Num19 = "Num19";
            public const string Num2 = "Num2";
            public const string Num20 = "Num20";
            public const string Num21 = "Num21";
            public const string Num22 = "Num22";
            public const string Num23 = "Num23";
            public const string Num24 = "Num24";
            public const string Num25 = "Num25";
            public const string Num26 = "Num26";
            public const string Num27 = "Num27";
            public const string Num28 = "Num28";
            public const string Num29 = "Num29";
            public const string Num3 = "Num3";
            public const string Num30 = "Num30";
            public const string Num4 = "Num4";
            public const string Num5 = "Num5";
            public const string Num6 = "Num6";
            public const string Num7 = "Num7";
            public const string Num8 = "Num8";
            public const string Num9 = "Num9";
            /// <summary>
            /// Names the two navigation properties. These are also the strings the SetExternal_
            /// methods pass to LoadExternal.
            /// </summary>
            public const string SottoTipo = "SottoTipo";
            public const string Tipo = "Tipo";
        }
    }
}
