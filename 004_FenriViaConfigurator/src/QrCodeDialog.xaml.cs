/*
 * Shows a QR code that encodes the whole QrCodeModel as JSON and lets the user edit its fields,
 * save the image or copy it to the clipboard. Once the window has loaded, each selection or text
 * change writes into the shared model and calls LoadQrCodeImage, which reads QrCodeBitmap to
 * re-encode the current model. The user picker checks the service, authenticates, then opens a
 * list dialog and puts the chosen name into txtUser, whose TextChanged handler regenerates the
 * code.
 */
namespace FenriVia.Configurator
{
    public partial class QrCodeDialog
    {
        #region Fields

        /// <summary>
        /// Shared state that every handler changes and QrCodeBitmap serializes; the constructor
        /// guarantees it is not null.
        /// </summary>
        FenriVia.Configurator.Models.QrCodeModel _qrCodeModel;
        private System.Drawing.Bitmap? _qrCodeBitmap;

        #endregion

        #region Constructor

        public QrCodeDialog(FenriVia.Configurator.Models.QrCodeModel qrCodeModel)
        {
            if (qrCodeModel is null)
                throw new global::System.ArgumentNullException(nameof(qrCodeModel));

            _qrCodeModel = qrCodeModel;

            this.InitializeComponent();

            // These assignments raise TextChanged before the window is loaded, so the handlers
            // return early; the model already holds the same values.
            this.txtIndirizzo.Text = _qrCodeModel.Url;
            this.txtPorta.Text = _qrCodeModel.Port;
        }

        #endregion

        #region Properties

        private System.Drawing.Bitmap QrCodeBitmap
        {
            get
            {
                // Each read rebuilds the code from the model's current values, so the image
                // follows the latest edits; Formatting.None leaves out indentation and keeps the
                // encoded text shorter.
                var qrCodeContent = Newtonsoft.Json.JsonConvert.SerializeObject(_qrCodeModel, Newtonsoft.Json.Formatting.None);

                ZXing.BarcodeWriter barcodeWriter = new ZXing.BarcodeWriter
                {
                    Format = ZXing.BarcodeFormat.QR_CODE,
                    Options = new ZXing.Common.EncodingOptions
                    {
                        Width = 400,
                        Height = 400
                    }
                };

                _qrCodeBitmap = barcodeWriter.Write(qrCodeContent);
                return _qrCodeBitmap;
            }
        }

        #endregion

        #region Methods

        private void LoadQrCodeImage()
        {
            using (var ms = new global::System.IO.MemoryStream())
            {
                this.QrCodeBitmap.Save(ms, global::System.Drawing.Imaging.ImageFormat.Bmp);
                // Save leaves the stream at its end, so it is rewound to 0; otherwise BitmapImage
                // would find no data to decode.
                ms.Position = 0;

                System.Windows.Media.Imaging.BitmapImage bitmap = new();
                bitmap.BeginInit();
                // OnLoad decodes the whole stream during EndInit, which lets the using block
                // dispose the MemoryStream afterwards; Freeze makes the image immutable.
                bitmap.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad;
                bitmap.StreamSource = ms;
                bitmap.EndInit();
                bitmap.Freeze();
                this.imgQrCode.Source = bitmap;
            }
        }

        #endregion

        #region Event Handlers

        private void btnSave_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            var saveFileDialog = new global::System.Windows.Forms.SaveFileDialog
            {
                Filter = "JPEG Image|*.jpg|PNG Image|*.png|Bitmap Image|*.bmp|GIF Image|*.gif",
                Title = "Salva immagine"
            };

            // The return value is not checked; cancelling leaves FileName empty, which the next
            // test turns into an early return.
            saveFileDialog.ShowDialog();

            //Make sure we have a name
            if (string.IsNullOrEmpty(saveFileDialog.FileName))
                return;

            using (var fileStream = (global::System.IO.FileStream)saveFileDialog.OpenFile())
            {
                global::System.Drawing.Imaging.ImageFormat? imageFormat = null;
                // FilterIndex is 1-based and follows the order of the Filter string, so choosing
                // "PNG Image" gives 2 and saves as PNG; the format comes from the chosen filter,
                // not from the typed extension.
                switch (saveFileDialog.FilterIndex)
                {
                    case 1:
                        imageFormat = global::System.Drawing.Imaging.ImageFormat.Jpeg;
                        break;
                    case 2:
                        imageFormat = global::System.Drawing.Imaging.ImageFormat.Png;
                        break;
                    case 3:
                        imageFormat = global::System.Drawing.Imaging.ImageFormat.Bmp;
                        break;
                    case 4:
                        imageFormat = global::System.Drawing.Imaging.ImageFormat.Gif;
                        break;
                    default:
                        throw new global::System.NotSupportedException("File extension is not supported");
                }

                // Reading QrCodeBitmap again encodes a fresh 400 by 400 image rather than saving
                // the on-screen rendering.
                this.QrCodeBitmap.Save(fileStream, imageFormat);
                fileStream.Close();
            }
        }

        private void cbAuthentications_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            // Selection events raised while the XAML is being initialised are ignored until
            // Window_Loaded has drawn the first image.
            if (!this.IsLoaded)
                return;

            // The model stores the position as text, for example "2" for the third entry, not the
            // displayed label.
            _qrCodeModel.AuthenticationType = this.cbAuthentications.SelectedIndex.ToString();
            this.LoadQrCodeImage();
        }

        private void cbLanguages_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            if (!this.IsLoaded)
                return;

            _qrCodeModel.Language = this.cbLanguages.SelectedIndex.ToString();
            this.LoadQrCodeImage();
        }

        private void txtIndirizzo_TextChanged(object sender, System.Windows.Controls.TextChangedEventArgs e)
        {
            if (!this.IsLoaded)
                return;

            var txt = ((System.Windows.Controls.TextBox)sender).Text;

            _qrCodeModel.Url = txt;
            // Every keystroke re-serializes the model and rebuilds the whole image.
            this.LoadQrCodeImage();
        }

        private void txtPorta_TextChanged(object sender, System.Windows.Controls.TextChangedEventArgs e)
        {
            if (!this.IsLoaded)
                return;

            var txt = ((System.Windows.Controls.TextBox)sender).Text;

            _qrCodeModel.Port = txt;
            this.LoadQrCodeImage();
        }

        private void txtUser_TextChanged(object sender, System.Windows.Controls.TextChangedEventArgs e)
        {
            if (!this.IsLoaded)
                return;
            var txt = ((System.Windows.Controls.TextBox)sender).Text;

            _qrCodeModel.Username = txt;
            this.LoadQrCodeImage();
        }

        private void Window_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            // First draw of the code; the change handlers do nothing before this point because
            // IsLoaded is still false.
            this.LoadQrCodeImage();
        }

        private void Button_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            if (!this.TrySelectUsername(out var username))
                return;

            // Setting Text raises txtUser_TextChanged, which copies the name into Username and
            // redraws the code.
            this.txtUser.Text = username;
        }

        /// <summary>
        /// Returns true with a name only when three checks pass in order: the service reports
        /// started, ServiceUtility.TryAuthenticate succeeds for this window, and the user confirms
        /// the list dialog; any failure returns false and leaves username null.
        /// </summary>
        private bool TrySelectUsername(out string? username)
        {
            username = null;

            FenriVia.Configurator.Utilities.WebApiInstallator webApiInstallator = new();
            if (!webApiInstallator.IsStarted())
            {
                _ = global::System.Windows.MessageBox.Show("Servizio non avviato: impossibile recuperare gli utenti", "Errore", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Hand);
                return false;
            }

            if (!FenriVia.Configurator.Utilities.ServiceUtility.TryAuthenticate(this))
            {
                global::System.Diagnostics.Debug.WriteLine("Authentication failed: selection Cancelled.");
                return false;
            }

            FenriVia.Configurator.Dialogs.UsersListDialog instance = new()
            {
                Owner = this,
                WindowStartupLocation = System.Windows.WindowStartupLocation.CenterOwner
            };

            if (instance.ShowDialog() != true)
                return false;

            username = instance.SelectedItem!.Name!;
            return true;
        }

        private void MenuItem_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Renders the image at its on-screen size into a 96 DPI bitmap for the clipboard;
            // sizes are rounded to whole pixels, so 399.6 becomes 400.
            double width = this.imgQrCode.ActualWidth;
            double height = this.imgQrCode.ActualWidth;

            System.Windows.Media.Imaging.RenderTargetBitmap renderTargetBitmap
                = new((int)global::System.Math.Round(width), (int)global::System.Math.Round(height), 96, 96, System.Windows.Media.PixelFormats.Default);

            System.Windows.Media.DrawingVisual drawingVisual = new();
            using (System.Windows.Media.DrawingContext drawingContext = drawingVisual.RenderOpen())
            {
                System.Windows.Media.VisualBrush visualBrush = new(this.imgQrCode);
                drawingContext.DrawRectangle(visualBrush, null, new System.Windows.Rect(new System.Windows.Point(), new System.Windows.Size(width, height)));
            }

            renderTargetBitmap.Render(drawingVisual);
            System.Windows.Clipboard.SetImage(renderTargetBitmap);
        }

        #endregion
    }
}
