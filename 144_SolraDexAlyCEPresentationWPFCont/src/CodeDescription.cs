/*
 * Holds a XAML ControlTemplate, as text, for a lookup grid inside CodeDescription. Its columns
 * come from the ColumnsSource property of the nearest CodeDescription ancestor, and each column's
 * field is set through the FieldNameHelper attached property.
 */
using System.Windows;
using System.Windows.Data;

using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;

using SolraDex.AlyCE.Presentation.WPF.Controls.Core.Editors;

using ListBox = DevExpress.Xpf.Editors.ListBoxEdit;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    #region Old 
    /// <summary>
    /// Adds only the template string to CodeDescription_old.
    /// </summary>
    public class CodeDescription : CodeDescription_old 
    {
        #region RDL
        /// <summary>
        /// The dxg, controls and x prefixes are not declared in the string, so whatever parses it
        /// must supply those namespace mappings. Each generated column is read-only, filters with
        /// Contains, is at least 150 wide, and takes its header from
        /// Descriptions.StandardDescription. The PART_GridControl name lets code find the grid by
        /// name.
        /// </summary>
        protected readonly string LOOKUP_CONTROL_TEMPLATE =
               @"
                        <ControlTemplate>
                            <dxg:GridControl AutoPopulateColumns=""false"" Name=""PART_GridControl"" ColumnsSource=""{Binding Path=ColumnsSource, RelativeSource={RelativeSource AncestorType={x:Type controls:CodeDescription}}}"">
                                <dxg:GridControl.ColumnGeneratorTemplate>
                                    <DataTemplate>
                                        <ContentControl>
                                            <dxg:GridColumn Header=""{Binding Path=Descriptions.StandardDescription}"" controls:FieldNameHelper.FieldName=""{Binding PropertyName}"" ReadOnly=""True"" AutoFilterCondition=""Contains"" MinWidth=""150"" />
                                        </ContentControl>
                                    </DataTemplate>
                                </dxg:GridControl.ColumnGeneratorTemplate>
                                <dxg:GridControl.View>
                                    <dxg:TableView ShowGroupPanel=""False""
                                        NavigationStyle=""Row""  AutoWidth=""True""
                                        ShowAutoFilterRow=""True"" 
                                        AllowFilterEditor=""True""
                                        AllowHorizontalScrollingVirtualization=""True""
                                        FilterEditorShowOperandTypeIcon=""False"" >
                                    </dxg:TableView>
                                </dxg:GridControl.View>
                            </dxg:GridControl>
                        </ControlTemplate>";
        #endregion        
    }
    #endregion
}
