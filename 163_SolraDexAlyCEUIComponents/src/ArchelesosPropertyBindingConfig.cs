/*
 * Configures a property binding whose target is always
 * TMSArchelesos.WithPubblicazioneAttualeProperty, handing it to BasePropertyBindingConfig with a
 * path and mode the caller gives. The three constructors chain into the last one, so only the path
 * and the mode vary between them.
 */
using SolraDex.AlyCE.UI.Components.GridConfigs;
using SolraDex.AlyCE.UI.Components.Shared.Contracts;
using SolraDex.AlyCE.UI.Compiled;
using DevExpress.Xpf.Grid;
using SolraDex.AlyCE.UI.Common.Grids.Loaders;
using System.Windows;
using SolraDex.AlyCE.UI.Shared.EasyLive;
using System.Runtime.CompilerServices;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.UI.Compiled.Utils.Parsers;
using SolraDex.AlyCE.UI.Components.Utility;
using SolraDex.AlyCE.UI.Compiled.Grids.Loaders;
using SolraDex.AlyCE.UI.Common.Grids;
using SolraDex.AlyCE.UI.Common.ImageProviders;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Factories;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Serialization;
using SolraDex.AlyCE.Biz.Models;
using SolraDex.AlyCE.SampleTierData;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Components.GridConfigs.DetailsGrid;
using SolraDex.AlyCE.DomainModel.Crm;
using static SolraDex.AlyCE.UI.Compiled.CommonCustomPublicationEntities;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.UI.Components.Manager;
using SolraDex.AlyCE.UI.Compiled.Dialogs;
using SolraDex.AlyCE.UI.Common.Loaders;
using SolraDex.AlyCE.UI.Common.GridRowsDecorators;
using SolraDex.AlyCE.UI.Common.Serialization.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Compiled.Extensions;
using SolraDex.AlyCE.UI.Common.Editors.Configs;
using DevExpress.Xpf.LayoutControl;
using SolraDex.AlyCE.UI.Common.Editors.Configs.PreProcessors;
using DevExpress.Mvvm.UI;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Extensions;
using SolraDex.AlyCE.UI.Common.Binders;
using System.Windows.Markup;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Adds no members of its own; all binding behaviour comes from the base class.
    /// </summary>
    public class ArchelesosPropertyBindingConfig : BasePropertyBindingConfig
    {
        /// <summary>
        /// Reads only BindingPath from the given config, which must therefore be non-null, then
        /// binds TwoWay through the next overload.
        /// </summary>
        public ArchelesosPropertyBindingConfig(EntityValuePropertyBindingConfig entityValueBinding) : this(entityValueBinding.BindingPath) { }
        /// <summary>
        /// Defaults to TwoWay, so changes also flow from the target back to the source path.
        /// </summary>
        public ArchelesosPropertyBindingConfig(string bindingPath) : this(bindingPath, BindingMode.TwoWay) { }
        /// <summary>
        /// Only this constructor reaches the base, so changing the target property here changes it
        /// for every overload.
        /// </summary>
        public ArchelesosPropertyBindingConfig(string bindingPath, BindingMode bindingMode) : base(TMSArchelesos.WithPubblicazioneAttualeProperty, bindingPath, bindingMode) { }
    }


}
