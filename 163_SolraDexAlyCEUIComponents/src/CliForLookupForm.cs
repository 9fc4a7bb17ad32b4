/*
 * Opens a client/supplier lookup form. PreOpen copies the optional caller arguments "tipocf" and
 * "ordinamento" into the CliForLookupViewModel that GetViewModel creates, and only then runs the
 * base PreOpen. The grid is set to show no bands.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// form per la ricerca di clienti fornitori ordinabili
    /// </summary>
    /// <example>
    /// cllforlkp.tbl?filter=__current__&amp;tipocf=1&amp;ordinamento=df
    /// </example>
    internal class CliForLookupForm : LookupForm
    {
        public override bool PreOpen()
        {
            // tipocf defaults to 0 when the argument is absent, but a present value that is not an
            // integer throws instead of falling back to 0.
            int tipoCf = 0;
            var arguments = CallerInfo.Args;
            if (arguments.ContainsKey("tipocf"))
            {
                if (!int.TryParse(arguments["tipocf"], out tipoCf))
                {
                    throw new InvalidOperationException("Cannot convert 'tipocf' argument to Int32 Type");
                }
            }

            // This cast assumes DataContext holds the CliForLookupViewModel built by GetViewModel.
            // TipoCf is always assigned, even when it keeps the default 0.
            var viewModel = (CliForLookupViewModel)DataContext;
            viewModel.TipoCf = tipoCf;

            // When "ordinamento" is missing, Ordinamento keeps whatever value the view model
            // already had.
            if (arguments.ContainsKey("ordinamento"))
            {
                string ordering = arguments["ordinamento"];
                viewModel.Ordinamento = ordering;
            }

            // The arguments are applied before the base PreOpen runs, and its result is returned
            // unchanged.
            return base.PreOpen();
        }

        public override TMSGrid.BandsAutoMapping GetBandsMapping()
        {
            return TMSGrid.BandsAutoMapping.NoBands;
        }

        public override LookupFormViewModel GetViewModel(LookupInfoDTO dto)
        {
            return new CliForLookupViewModel(this, dto);
        }
    }
}
