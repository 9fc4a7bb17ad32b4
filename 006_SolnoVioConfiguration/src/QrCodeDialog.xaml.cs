/*
 * Shows a QR code that encodes the settings held in a QrCodeModel and keeps it in step with the
 * dialog's inputs. Each combo box and text box handler writes its value into the shared model and
 * calls LoadQrCodeImage. That method reads QrCodeBitmap, which serializes the whole model to
 * compact JSON and encodes it as a new 400×400 bitmap. Handlers do nothing until the window has
 * loaded, and Window_Loaded draws the first image. The code can also be saved to a file or copied
 * to the clipboard, and a user name can be picked from a list.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using SolnoVio.Configuration.Dialogs;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Utilities;
using Newtonsoft.Json;
using Formatting = Newtonsoft.Json.Formatting;
using WinForms = System.Windows.Forms;

namespace SolnoVio.Configuration
{
    public partial class QrCodeDialog : Window
    {
        #region [ Construction ]

        public QrCodeDialog(QrCodeModel qrCodeModel)
        {
            if (qrCodeModel == null)
                throw new ArgumentNullException(nameof(qrCodeModel));

            _qrCodeModel = qrCodeModel;
            InitializeComponent();
            // These assignments fire the TextChanged handlers, but IsLoaded is still false here,
            // so the handlers neither rewrite the model nor draw.
            txtIndirizzo.Text = _qrCodeModel.Url;
            txtPorta.Text = _qrCodeModel.Port;
        }

        #endregion [ Construction ]

        #region [ Properties ]

        /// <summary>
        /// Builds a fresh bitmap from the model's current state on every read and stores it in
        /// _qrCodeBitmap.
        /// </summary>
        private System.Drawing.Bitmap QrCodeBitmap
        {
            get
            {
                var barcodeWriter = new ZXing.BarcodeWriter();
                barcodeWriter.Format = ZXing.BarcodeFormat.QR_CODE;
                barcodeWriter.Options.Width = 400;
                barcodeWriter.Options.Height = 400;
                // Formatting.None gives single-line JSON with no indentation, so there are fewer
                // characters to encode.
                var json = JsonConvert.SerializeObject(_qrCodeModel, Formatting.None);
                _qrCodeBitmap = barcodeWriter.Write(json);
                return _qrCodeBitmap;
            }
        }

        #endregion [ Properties ]

        #region [ Methods ]

        /// <summary>
        /// Converts the GDI+ bitmap to a WPF image by writing it as BMP into memory and decoding it
        /// from there.
        /// </summary>
        private void LoadQrCodeImage()
        {
            using (var memory = new MemoryStream())
            {
                QrCodeBitmap.Save(memory, System.Drawing.Imaging.ImageFormat.Bmp);
                // Rewinds the stream so decoding starts at the beginning, not at the end where
                // Save left it.
                memory.Position = 0;
                var bitmapImage = new BitmapImage();
                bitmapImage.BeginInit();
                // OnLoad reads all pixels during EndInit, so the image stays valid after the using
                // block disposes the stream.
                bitmapImage.CacheOption = BitmapCacheOption.OnLoad;
                bitmapImage.StreamSource = memory;
                bitmapImage.EndInit();
                bitmapImage.Freeze();
                imgQrCode.Source = bitmapImage;
            }
        }

        #endregion [ Methods ]

        #region [ Events ]

        /// <summary>
        /// Picks the encoder from the chosen filter entry, not from the typed extension. For
        /// example, choosing the PNG entry gives FilterIndex 2 and a PNG file.
        /// </summary>
        private void btnSave_Click(object sender, RoutedEventArgs e)
        {
            var dialog = new WinForms.SaveFileDialog();
            dialog.Filter = "JPEG Image|*.jpg|PNG Image|*.png|Bitmap Image|*.bmp|GIF Image|*.gif";
            dialog.Title = "Salva immagine";
            dialog.ShowDialog();
            // A new dialog starts with an empty FileName, so if no file is chosen this returns
            // before any file is opened.
            if (string.IsNullOrEmpty(dialog.FileName))
                return;
            using (var saveStream = (FileStream)dialog.OpenFile())
            {
                System.Drawing.Imaging.ImageFormat format = null;
                // FilterIndex is 1-based and follows the order of the filter string: 1 JPEG, 2
                // PNG, 3 BMP, 4 GIF.
                switch (dialog.FilterIndex)
                {
                    case 1:
                        format = System.Drawing.Imaging.ImageFormat.Jpeg; break;

                    case 2:
                        format = System.Drawing.Imaging.ImageFormat.Png;
                        break;

                    case 3:
                        format = System.Drawing.Imaging.ImageFormat.Bmp;
                        break;

                    case 4:
                        format = System.Drawing.Imaging.ImageFormat.Gif;
                        break;

                    default:
                        throw new NotSupportedException("File extension is not supported");
                }

                QrCodeBitmap.Save(saveStream, format);
                saveStream.Close();
            }
        }

        private void cbAuthentications_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Skips values set while the dialog is being constructed; Window_Loaded draws once
            // instead.
            if (!IsLoaded)
                return;
            // Stores the selected position, not the item's text, so the third entry becomes "2".
            _qrCodeModel.AuthenticationType = cbAuthentications.SelectedIndex.ToString();
            LoadQrCodeImage();
        }

        private void cbLanguages_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (!IsLoaded)
                return;
            _qrCodeModel.Language = cbLanguages.SelectedIndex.ToString();
            LoadQrCodeImage();
        }

        private void txtIndirizzo_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (!IsLoaded)
                return;
            var url = ((TextBox)sender).Text;
            _qrCodeModel.Url = url;
            LoadQrCodeImage();
        }

        private void txtPorta_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (!IsLoaded)
                return;
            var port = ((TextBox)sender).Text;
            _qrCodeModel.Port = port;
            LoadQrCodeImage();
        }

        private void txtUser_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (!IsLoaded)
                return;
            var username = ((TextBox)sender).Text;
            _qrCodeModel.Username = username;
            LoadQrCodeImage();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            LoadQrCodeImage();
        }

        /// <summary>
        /// Setting txtUser.Text raises txtUser_TextChanged, which updates the model and redraws the
        /// code.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            string username;
            if (!TrySelectUsername(out username))
                return;
            txtUser.Text = username;
        }

        /// <summary>
        /// Returns false with username null if the service is not running, authentication fails, or
        /// the list dialog is not confirmed. Only a confirmed choice yields a name.
        /// </summary>
        private bool TrySelectUsername(out string username)
        {
            username = null;
            var started = Services.IsServiceStarted();
            if (!started)
            {
                MessageBox.Show("Servizio non avviato: impossibile recuperare gli utenti", "Errore", MessageBoxButton.OK, MessageBoxImage.Error);
                return false;
            }

            var authenticated = Services.TryAuthenticate(this);
            if (!authenticated)
                return false;


            var dialog = new UsersListDialog
            {
                Owner = this,
                WindowStartupLocation = WindowStartupLocation.CenterOwner
            };

            var result = dialog.ShowDialog();
            if (!result.HasValue || !result.Value)
                return false;

            username = dialog.SelectedItem.Name;
            return true;
        }

        /// <summary>
        /// Copies the displayed image by drawing imgQrCode through a VisualBrush into a 96 DPI
        /// bitmap sized from its ActualWidth.
        /// </summary>
        private void MenuItem_Click(object sender, RoutedEventArgs e)
        {
            var width = imgQrCode.ActualWidth;
            var height = imgQrCode.ActualWidth;
            var bitmap = new RenderTargetBitmap((int) Math.Round(width), (int) Math.Round(height),96,96,System.Windows.Media.PixelFormats.Default);
            var drawingVisual = new System.Windows.Media.DrawingVisual();
            using (var dc = drawingVisual.RenderOpen())
            {
                var visualBrush = new System.Windows.Media.VisualBrush(imgQrCode);
                dc.DrawRectangle(visualBrush, null, new Rect(new Point(), new Size(width, height)));
            }

            bitmap.Render(drawingVisual);
            System.Windows.Clipboard.SetImage(bitmap);
        }

        #endregion [ Events ]

        #region [ Fields ]

        /// <summary>
        /// Shared state that every input handler edits and that is serialized whole each time the
        /// code is drawn.
        /// </summary>
        private readonly QrCodeModel _qrCodeModel;
        private System.Drawing.Bitmap _qrCodeBitmap;

        #endregion [ Fields ]
    }
}
