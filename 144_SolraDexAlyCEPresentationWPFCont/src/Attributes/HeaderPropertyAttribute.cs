/*
 * Memberless marker; BaseControl uses the public static DependencyProperty field that carries it
 * as its header value.
 */
using System;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Attributes
{
    public class HeaderPropertyAttribute : Attribute
    {

    }
}
