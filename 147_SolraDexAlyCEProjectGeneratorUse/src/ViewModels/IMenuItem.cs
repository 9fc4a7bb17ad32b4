/*
 * Describes a menu entry by its name, description, image URI and an associated user control panel.
 */
using System;
using System.Windows.Controls;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
    public interface IMenuItem
    {
        string Name { get; }

        string Description { get; }

        Uri ImageUri { get; }

        UserControl UserControlPanel { get; }
    }
}
