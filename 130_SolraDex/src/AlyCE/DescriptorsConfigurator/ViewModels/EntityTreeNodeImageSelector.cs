/*
 * Chooses tree-row icons for a DevExpress TreeList from each node's type, and also serves as a
 * one-way value converter that lower-cases a group name. Select receives the row, skips rows that
 * are not EntitiesTreeNode and passes the rest to GetImageByType. GetImageByType maps the node
 * type to a relative image resource and builds a new BitmapImage on every call. ConvertBack always
 * throws, so the converter must be bound one-way.
 */
using System;
using System.Collections.Generic;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class EntityTreeNodeImageSelector : DevExpress.Xpf.Grid.TreeListNodeImageSelector, IValueConverter
    {
        static Dictionary<string, ImageSource> ImageCache;

        static EntityTreeNodeImageSelector()
        {
            ImageCache = new Dictionary<string, ImageSource>();
        }

        /// <summary>
        /// The TreeList calls this for each row. Rows of any other type get no icon, because null
        /// is returned.
        /// </summary>
        public override ImageSource Select(DevExpress.Xpf.Grid.TreeList.TreeListRowData rowData)
        {
            EntitiesTreeNode node = rowData.Row as EntitiesTreeNode;
            if (node == null)
                return null;
            return GetImageByType(node);
        }



        /// <summary>
        /// Several node types share one icon. Component, BizDescriptor and the three root types all
        /// use the folder image, and both relation kinds use the relation icon. A type not listed
        /// leaves img null, so the method returns null. The node must not be null, because NodeType
        /// is read without a check.
        /// </summary>
        public static ImageSource GetImageByType(EntitiesTreeNode node)
        {
            Uri img = null;
            switch (node.NodeType)
            {
                case EntityTreeNodeType.ComponentGroup: 
                    img = new Uri("/Resources/Images/Grey-Ball-icon.png", UriKind.Relative);
                    break;
                case EntityTreeNodeType.Entity: 
                    img = new Uri("/Resources/Images/Purple-Ball-icon.png", UriKind.Relative);
                    break;
                case EntityTreeNodeType.EntityRoot: 
                    img = new Uri("/Resources/Images/Orange-Ball-icon.png", UriKind.Relative);
                    break;
                case EntityTreeNodeType.EntityProperty: 
                    img = new Uri("/Resources/Images/Property.png", UriKind.Relative);
                    break;
                case EntityTreeNodeType.Component: // for components is shown image folder
                case EntityTreeNodeType.BizDescriptor:
                case EntityTreeNodeType.EntityInternalRelationRoot:
                case EntityTreeNodeType.EntityPropertyRoot:
                case EntityTreeNodeType.EntityExternalRelationRoot:
                    img = new Uri("/Resources/Images/Folder.png", UriKind.Relative);
                    break;
                case EntityTreeNodeType.EntityInternalRelation: 
                case EntityTreeNodeType.EntityExternalRelation:
                    img = new Uri("/Resources/Images/Relation.ico", UriKind.Relative);
                    break;
                case EntityTreeNodeType.ComponentGroupListRoot: 
                case EntityTreeNodeType.EmptyNode:
                    img = new Uri("/Resources/Images/Black-Ball-icon.png", UriKind.Relative);
                    break;

            }
            if (img != null)
            {
                return new BitmapImage(img);
            }
            
            return null;
        }

        #region Converter

        /// <summary>
        /// ToLower uses the current culture, for example "Orders" becomes "orders". A null name
        /// throws a NullReferenceException.
        /// </summary>
        public static string GetImagePathByGroupName(string groupName)
        {
            groupName = groupName.ToLower();
            return groupName;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // A value that is not a string throws an InvalidCastException at the cast.
            return (GetImagePathByGroupName((string)value));
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }

        #endregion
    }
}
