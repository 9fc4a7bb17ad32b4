/*
 * Walks WPF element trees and converts GDI+ bitmaps into WPF images. FindChildren does a
 * depth-first, pre-order walk by calling GetChildObjects on each node. GetChildObjects picks the
 * logical tree for FrameworkElement and ContentElement nodes and the visual tree for anything
 * else, so one walk can switch trees from node to node. ConvertGDIImageToWPFBitmapImage passes the
 * bitmap through PNG bytes held in memory.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Helpers
{
    public static class Helper
    {
        /// <summary>
        /// Iterate through all the child elements of type T
        /// </summary>
        public static IEnumerable<T> FindChildren<T>(this DependencyObject source) where T : DependencyObject
        {
            // A null source yields an empty sequence rather than throwing.
            if (source != null)
            {
                // Get children
                var childs = GetChildObjects(source);
                // Each child is yielded before its own descendants, giving pre-order, and each
                // level of depth adds one more nested iterator to the chain.
                foreach (DependencyObject child in childs)
                {
                    // Return the child as type T
                    if (child != null && child is T)
                    {
                        yield return (T)child;
                    }

                    // Recursively iterate through all children of this child object
                    foreach (T descendant in FindChildren<T>(child))
                    {
                        yield return descendant;
                    }

                }
            }

        }

        public static BitmapImage ConvertGDIImageToWPFBitmapImage(System.Drawing.Bitmap gdiImage)
        {
            try
            {
                var ms = new System.IO.MemoryStream();
                // Encoding to PNG keeps the alpha channel. Any exception here or below, including
                // one from a null gdiImage, is caught and turns into a null return.
                gdiImage.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                var image = new BitmapImage();
                image.BeginInit();
                // The image reads from its own stream over a copy of the bytes, so closing ms
                // afterwards does not take the data away from the image.
                image.StreamSource = new System.IO.MemoryStream(ms.ToArray());
                image.CreateOptions = BitmapCreateOptions.None;
                image.CacheOption = BitmapCacheOption.Default;
                image.EndInit();
                ms.Close();
                return image;
            }
            catch (Exception ex)
            {
                return null;
            }
        }

        public static IEnumerable<DependencyObject> GetChildObjects(this DependencyObject parent)
        {
            if (parent == null) yield break;

            // Only logical children are returned for FrameworkElement and ContentElement nodes, so
            // elements created by a control template are not reached through those nodes.
            if (parent is System.Windows.ContentElement || parent is FrameworkElement)
            {
                foreach (object obj in LogicalTreeHelper.GetChildren(parent))
                {
                    // Logical children can be plain objects such as strings, so entries that are
                    // not DependencyObjects are dropped here.
                    DependencyObject depObj = obj as DependencyObject;
                    if (depObj != null) yield return (DependencyObject)obj;
                }
            }
            else
            {
                int count = System.Windows.Media.VisualTreeHelper.GetChildrenCount(parent);
                for (int i = 0; i < count; i++)
                {
                    yield return VisualTreeHelper.GetChild(parent, i );
                }
            }
        }
    }


}
