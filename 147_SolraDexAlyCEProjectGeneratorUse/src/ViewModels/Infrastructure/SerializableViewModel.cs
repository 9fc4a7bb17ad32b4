/*
 * Saves and restores a view model's state as XML in a file whose path comes from its runtime type.
 * SerializeAsync writes the given view model on a thread-pool task and then refreshes the main
 * window's tray icon menu, while DeserializeAsync reads a new instance back from that file.
 * SetValues copies the public, declared, non-XmlIgnore properties of such an instance onto this
 * one.
 */
using System;
using System.ComponentModel.Composition;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows;
using System.Xml.Serialization;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Utility;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure
{
    /// <summary>Defines base class for component level view models like <see cref="CompleteGenerationViewModel"/> and <see cref="SingleComponentGenerationViewModel"/>. It is responsible for serializing/deserializing
    /// the current values of all of its derived properties.</summary>
    public abstract class SerializableViewModel : BaseViewModel, IPartImportsSatisfiedNotification
    {
        /// <summary>
        /// MEF calls this after the part's imports are filled, and each derived class must
        /// implement it.
        /// </summary>
        public abstract void OnImportsSatisfied();

        /// <summary>Gets the serialization path, which indicates where is going to be serialized/deserialized the current <see cref="SerializableViewModel"/> instance.</summary>
        protected internal string SerializationPath
        {
            // The path depends only on GetType(), so DeserializeCoreAsync builds a throwaway
            // TViewModel just to get it.
            get { return TSConstants.GetSerializedFilePathFromType(GetType()); }
        }

        protected internal virtual async void SerializeAsync<TViewModel>(TViewModel viewModel) where TViewModel : BaseViewModel
        {
            // An IOException or UnauthorizedAccessException from the write is dropped silently,
            // and the tray menu refresh is then skipped.
            try
            {
                await Task.Run(() => SerializeCoreAsync<TViewModel>(viewModel));
            }
            catch (IOException)
            {
                return;
            }
            catch (UnauthorizedAccessException)
            {
                return;
            }

            // The cast gives null when the main window is not an ApplicationWindow, and the call
            // is then skipped.
            var mainWindow = Application.Current.MainWindow as ApplicationWindow;
            mainWindow?.UpdateTrayIconMenu();
        }

        private void SerializeCoreAsync<TViewModel>(BaseViewModel viewModel)
        {
            // TViewModel, not the runtime type of viewModel, decides what gets written.
            var serializer = new XmlSerializer(typeof (TViewModel));
            // The folder is created when it is missing, and StreamWriter then overwrites any
            // existing file.
            if (!Directory.Exists(Path.GetDirectoryName(SerializationPath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(SerializationPath));
            }
            using (TextWriter textWriter = new StreamWriter(SerializationPath))
            {
                serializer.Serialize(textWriter, viewModel);
                textWriter.Flush();
                textWriter.Close();
            }
        }

        internal static async Task<TViewModel> DeserializeAsync<TViewModel>() where TViewModel : SerializableViewModel, new()
        {
            // Task.Run unwraps the inner Task, and a missing file makes StreamReader throw, so
            // that exception reaches the awaiting caller.
            return await Task.Run(() => DeserializeCoreAsync<TViewModel>());
        }

        private static Task<TViewModel> DeserializeCoreAsync<TViewModel>() where TViewModel : SerializableViewModel, new()
        {
            var serializer = new XmlSerializer(typeof(TViewModel));
            var result = new TViewModel();
            using (TextReader textReader = new StreamReader(result.SerializationPath))
            {
                result = (TViewModel) serializer.Deserialize(textReader);
                textReader.Close();
                return Task.FromResult(result);
            }    
        }

        protected internal virtual void SetValues<TViewModel>(TViewModel viewModel) where TViewModel : BaseViewModel
        {
            // DeclaredOnly skips inherited properties, so only those declared on the exact type of
            // viewModel are copied.
            var allPropertiesWithoutXmlSerializationIgnore = viewModel.GetType()
                .GetProperties(BindingFlags.Instance | BindingFlags.Public | BindingFlags.DeclaredOnly)
                .Where(
                    p =>
                        !p.CustomAttributes.Any(
                            attr => attr.AttributeType == typeof (XmlIgnoreAttribute)));
            foreach (var property in allPropertiesWithoutXmlSerializationIgnore)
            {
                // The PropertyInfo comes from the type of viewModel, so this instance must be of
                // that type or SetValue throws.
                property.SetValue(this, property.GetValue(viewModel));
            }
        }
    }
}
