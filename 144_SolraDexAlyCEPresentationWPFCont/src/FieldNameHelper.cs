using System.Windows;
using System.Windows.Data;
using SolraDex.AlyCE.Presentation.WPF.Controls;
using System.Windows.Controls;
using System.Dynamic;

using DevExpress.Xpf.Grid;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
        #region staretgy FieldName Helper
        /// <summary>
        /// Attached property used for 'FieldName' strategy
        /// </summary>
        public class FieldNameHelper
        {
            /// <summary>
            /// Define attached property FieldName
            /// </summary>
            public static readonly DependencyProperty FieldNameProperty =
                     DependencyProperty.RegisterAttached("FieldName", typeof(string), typeof(FieldNameHelper), new UIPropertyMetadata(null, FieldNameChanged));
            /// <summary>
            /// Gets field name value
            /// </summary>
            /// <param name="obj">Dependency object</param>
            /// <returns>field name</returns>
            public static string GetFieldName(DependencyObject obj)
            {
                return (string)obj.GetValue(FieldNameProperty);
            }
            /// <summary>
            /// Sets field name value
            /// </summary>
            /// <param name="obj"></param>
            /// <param name="value"></param>
            public static void SetFieldName(DependencyObject obj, string value)
            {
                obj.SetValue(FieldNameProperty, value);
            }
            /// <summary>
            /// Handles 'FieldName' property change
            /// </summary>
            /// <param name="sender"></param>
            /// <param name="e"></param>
            private static void FieldNameChanged(DependencyObject sender, DependencyPropertyChangedEventArgs e)
            {
                // The property may only be set on a GridColumn, or this cast throws.
                var column = (GridColumn)sender;
                // Binds to the Value member of the named property, two-way so edits write back.
                // For example, FieldName "Code" gives the path "Code.Value". The binding is
                // replaced each time the name changes.
                column.DisplayMemberBinding = new Binding((string)e.NewValue + ".Value") { Mode = System.Windows.Data.BindingMode.TwoWay };
            }



        }

        #endregion
}
