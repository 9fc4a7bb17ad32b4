/*
 * Describes the article code control to the descriptor framework. It holds the entity and property
 * names for article codes and subcodes, the business-service assembly and class, and the namespace
 * that a generated view model must import. CreateControl builds a fresh TMSArticolo through the
 * base Init.
 */
using System.Collections.Generic;

using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Common;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Security;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query.Descriptor;


namespace SolraDex.AlyCE.UI.Components
{
    public class TMSArticoloDescriptor : EntityControlDescriptor<ArticoloPropertyBindingConfig>
    {
        // CODICE Entity Names
        public const string ArticoloEntityRootName = @"ArticoloMG";
        public const string ArticoloCodicePropertyName = @"CodiceArticoloMG";
        public const string ArticoloOpzionePropertyName = @"OpzioneMg5e";

        // SUBCODICE Entity Names
        public const string ArticoloSubCodeEntityRootName = @"SubCodiceArticoloMG";
        public const string ArticoloSubCodePropertyName = @"Subcodice";
        public const string ArticoloSubCodeProgPropertyName = @"ProgRMg6f";

        // Biz Service
        public const string ArticoloBizServiceAssembly = @"SolraDex.Alyante.Biz.MG_TabelleModulo";
        /// <summary>
        /// These are the same assembly and class names that TMSArticolo.InitParts uses to create
        /// its service.
        /// </summary>
        public const string ArticoloBizServiceClassName = @"ArticoloService";

        // Directive necessarie nel modello di input
        static readonly string[] ArticoloUsingsArray = new string[] { @"SolraDex.Alyante.MG_TabelleModulo" };

        #region C.tor

        public TMSArticoloDescriptor( string name )
            : base( name )
        {
        }

        #endregion

        #region Overrides

        public override BaseControl CreateControl()
        {
            // Each call creates a new control, runs it through Init and returns the result of
            // Init.
            return Init( new TMSArticolo() );
        }

        public override IEnumerable<string> AdditionalViewModelUsings
        {
            // Returns the shared static array itself, so a caller that casts it back to an array
            // and writes into it changes the value that every descriptor reports.
            get { return ArticoloUsingsArray; }
        }

        #endregion
    }
}
