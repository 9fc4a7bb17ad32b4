/*
 * Code-behind for a window that lists component names. The list and the chosen name live in a
 * ComponentListViewModel held as the DataContext. Pressing Up on the first list item, or with
 * nothing selected, moves keyboard focus back out of the list.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows
{
  /// <summary>
  /// Interaction logic for ComponentListWindow.xaml
  /// </summary>
  public partial class ComponentListWindow : BaseWindow
  {
    public string ComponentName
    {
      get { return ViewModel.ComponentName; }
    }

    public ComponentListViewModel ViewModel
    {
      // Null if the DataContext is not a ComponentListViewModel, which also makes ComponentName
      // throw.
      get { return DataContext as ComponentListViewModel; }
      set { DataContext = value; }
    }

    public ComponentListWindow(IEnumerable<string> componentList)
    {
      InitializeComponent();
      ViewModel = new ComponentListViewModel(componentList);
    }

    private void ListBox_PreviewKeyDown(object sender, KeyEventArgs e)
    {
      if (e.Key == Key.Up)
      {
        ListBox listBox = sender as ListBox;
      
        if (listBox != null && (listBox.SelectedIndex == 0|| listBox.SelectedIndex == -1 ))
        {
          // Focus moves to the previous element, and clearing the selection and marking the key
          // handled keep the list from acting on the same key press.
          MoveFocus(FocusNavigationDirection.Previous);
          listBox.SelectedIndex = -1;
          e.Handled = true;
        }
      }
    }

    private void MoveFocus(FocusNavigationDirection direction)
    {
      // Starts from whichever element currently holds keyboard focus, and does nothing if that is
      // not a UIElement.
      var uie = Keyboard.FocusedElement as UIElement;
      if (uie != null)
      {
        uie.MoveFocus(new TraversalRequest(direction));
      }
    }
  }
}
