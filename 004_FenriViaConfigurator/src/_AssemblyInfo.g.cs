#pragma warning disable 1591
#pragma warning restore 1591
[assembly: global::System.Reflection.AssemblyProductAttribute("FenriVia and WebApi Configurator")]
[assembly: global::System.Reflection.AssemblyTitleAttribute("FenriVia and WebApi Configurator")]
[assembly: global::System.Reflection.AssemblyDescriptionAttribute("Configuratore per i servizi alyante e i middleware")]
[assembly: global::System.Reflection.AssemblyCompanyAttribute("SolraDex")]
[assembly: global::System.Reflection.AssemblyCopyrightAttribute("Copyright © SolraDex 2016")]
[assembly: global::System.Reflection.AssemblyVersionAttribute("1.2.0.0")]
[assembly: global::System.Reflection.AssemblyFileVersionAttribute("1.2.0.0")]
