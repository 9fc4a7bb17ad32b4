namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Utility
{
    using System;
    using System.Drawing;
    using System.IO;
    using System.Windows;
    using System.Windows.Interop;
    using System.Windows.Media;
    using System.Windows.Media.Imaging;

    /// <summary>
    /// Paths and images of the tool.
    /// </summary>
    public static class TSConstants
    {
        public const string ApplicationName = "AlyCEGenerator";

        /// <summary>
        /// The pack URI of an image of the tool (Images folder).
        /// </summary>
        public static string CreateResourceUri(string imageName)
        {
            return string.Format("pack://application:,,,/{0};component/Images/{1}", ApplicationName, imageName);
        }

        /// <summary>
        /// Where the options of a page are kept: an XML file named after the view model, in the
        /// user's application data folder.
        /// </summary>
        public static string GetSerializedFilePathFromType(Type viewModelType)
        {
            var folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ApplicationName);
            Directory.CreateDirectory(folder);
            return Path.Combine(folder, viewModelType.Name + ".xml");
        }

        public static ImageSource GetImageSource(Icon icon)
        {
            return Imaging.CreateBitmapSourceFromHIcon(icon.Handle, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());
        }

        public static Image IconToImage(Icon icon)
        {
            return icon.ToBitmap();
        }
    }
}
