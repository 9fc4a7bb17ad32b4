/*
 * Backs a composite editor with up to three key fields, a search field and a description. Each
 * part has dependency properties for text, visibility, enabled state and tooltip, so they can be
 * set or bound from XAML. By default only the first key, the search field and the description are
 * visible, while the second and third keys start hidden. Whenever a non-null DataContext arrives,
 * the control reads the Binding on SearchPropertyPath and follows its dotted path through the new
 * DataContext by reflection. It then writes DefaultSearchPropertyPath into the string property it
 * reaches.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base;
using System.Reflection;
using SolraDex.AlyCE.Presentation.WPF.Controls.Core.Editors;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    /// <summary>
    /// Description for CodeDescription.
    /// </summary>
    public partial class CodeDescription : BaseControl
    {
        #region Dependency Properties
        /// <summary>
        /// Registered with a change callback, unlike the other key properties, and defaults to an
        /// empty string.
        /// </summary>
        public static readonly DependencyProperty FirstKeyTextProperty =
              DependencyProperty.Register("FirstKeyText", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("", new PropertyChangedCallback(onFirstKeyTextChanged)));

        public static readonly DependencyProperty FirstKeyIsVisibleProperty =
              DependencyProperty.Register("FirstKeyIsVisible", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        public static readonly DependencyProperty FirstKeyIsEnabledProperty =
              DependencyProperty.Register("FirstKeyIsEnabled", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        /// <summary>
        /// The tooltip defaults are fixed Italian strings. Setting the ToolTip properties shows
        /// other text.
        /// </summary>
        public static readonly DependencyProperty FirstKeyToolTipProperty =
              DependencyProperty.Register("FirstKeyToolTip", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("Chiave primaria"));

        public static readonly DependencyProperty SecondKeyTextProperty =
              DependencyProperty.Register("SecondKeyText", typeof(string), typeof(CodeDescription),
              new PropertyMetadata(""));

        /// <summary>
        /// Hidden by default, like ThirdKeyIsVisible, so a layout shows a single key unless it
        /// turns on more.
        /// </summary>
        public static readonly DependencyProperty SecondKeyIsVisibleProperty =
              DependencyProperty.Register("SecondKeyIsVisible", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(false));

        public static readonly DependencyProperty SecondKeyIsEnabledProperty =
              DependencyProperty.Register("SecondKeyIsEnabled", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        public static readonly DependencyProperty SecondKeyToolTipProperty =
              DependencyProperty.Register("SecondKeyToolTip", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("Chiave secondaria"));

        public static readonly DependencyProperty ThirdKeyTextProperty =
             DependencyProperty.Register("ThirdKeyText", typeof(string), typeof(CodeDescription),
             new PropertyMetadata(""));

        public static readonly DependencyProperty ThirdKeyIsVisibleProperty =
              DependencyProperty.Register("ThirdKeyIsVisible", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(false));

        public static readonly DependencyProperty ThirdKeyIsEnabledProperty =
              DependencyProperty.Register("ThirdKeyIsEnabled", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        public static readonly DependencyProperty ThirdKeyToolTipProperty =
              DependencyProperty.Register("ThirdKeyToolTip", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("Chiave terziaria"));

        public static readonly DependencyProperty SearchTextProperty =
              DependencyProperty.Register("SearchText", typeof(string), typeof(CodeDescription),
              new PropertyMetadata(""));

        public static readonly DependencyProperty SearchIsVisibleProperty =
              DependencyProperty.Register("SearchIsVisible", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        public static readonly DependencyProperty SearchToolTipProperty =
              DependencyProperty.Register("SearchToolTip", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("Ricerca"));

        public static readonly DependencyProperty DescriptionTextProperty =
              DependencyProperty.Register("DescriptionText", typeof(string), typeof(CodeDescription),
              new PropertyMetadata(""));

        public static readonly DependencyProperty DescriptionIsVisibleProperty =
              DependencyProperty.Register("DescriptionIsVisible", typeof(bool), typeof(CodeDescription),
              new PropertyMetadata(true));

        /// <summary>
        /// Holds the value written into the source of the SearchPropertyPath binding whenever the
        /// DataContext changes. With the empty default, an empty string is written.
        /// </summary>
        public static readonly DependencyProperty DefaultSearchPropertyPathProperty =
              DependencyProperty.Register("DefaultSearchPropertyPath", typeof(string), typeof(CodeDescription),
              new PropertyMetadata(""));

        /// <summary>
        /// The DataContextChanged handler reads only the Path of the Binding set on this property,
        /// never the property's own value.
        /// </summary>
        public static readonly DependencyProperty SearchPropertyPathProperty =
              DependencyProperty.Register("SearchPropertyPath", typeof(string), typeof(CodeDescription),
              new PropertyMetadata("", new PropertyChangedCallback(onSearchPropertyPathChanged)));

        /// <summary>
        /// Starts in ViewMode. The type is the mode enum nested in EditableTextBlock.
        /// </summary>
        public static readonly DependencyProperty ModeProperty =
                      DependencyProperty.Register(
                            "Mode",
                            typeof(EditableTextBlock.EditableTextBlockMode),
                            typeof(CodeDescription),
                            new PropertyMetadata(EditableTextBlock.EditableTextBlockMode.ViewMode));
        #endregion

        public CodeDescription()
        {
            InitializeComponent();
            // Both handlers are attached once per instance in the constructor, so the first
            // DataContext the control receives already triggers the reset.
            this.Loaded += new RoutedEventHandler(CodeDescription_Loaded);
            this.DataContextChanged += new DependencyPropertyChangedEventHandler(CodeDescription_DataContextChanged);
        }

        /// <summary>
        /// Walks the SearchPropertyPath binding path on the new DataContext. For path
        /// "Filter.Column", the Filter property on the view model is not a string, so the walk
        /// moves to that Filter object. Column there is a string, so it is set to
        /// DefaultSearchPropertyPath. A written string segment does not move the walk, and a name
        /// with no matching public property is skipped without moving, so later segments are looked
        /// up on the same object.
        /// </summary>
        private void CodeDescription_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            // Clearing the DataContext to null leaves the previous source untouched.
            if (e.NewValue != null)
            {
                // GetBinding returns null when no plain Binding is set on SearchPropertyPath, and
                // then nothing is written.
                var b = BindingOperations.GetBinding(this, CodeDescription.SearchPropertyPathProperty);
                if (b != null)
                {
                    var path = b.Path.Path;
                    // The walk always starts at DataContext, which is the new value here, whatever
                    // Source or ElementName the binding itself names.
                    var currentObject = this.DataContext;
                    foreach (string pp in path.Split('.'))
                    {
                        // A null value part way along the path, such as an unset Filter object,
                        // ends the walk.
                        if (currentObject == null) break;
                        PropertyInfo targetProperty = currentObject.GetType().GetProperty(pp);
                        // Only properties typed exactly as string are written. An indexer segment
                        // such as "Items[0]" matches no property name and is skipped.
                        if (targetProperty != null && targetProperty.PropertyType == typeof(string))
                            targetProperty.SetValue(currentObject, DefaultSearchPropertyPath);
                        else if (targetProperty != null)
                        {
                            // Non-string properties are only descended into, so objects along the
                            // path are read, never replaced.
                            currentObject = targetProperty.GetValue(currentObject, null);
                        }
                    }
                }
            }

        }

        private void CodeDescription_Loaded(object sender, RoutedEventArgs e)
        {

        }

        #region Properties
        #region FirstKeyText
        /// <summary>
        /// This is only a CLR wrapper. Bindings and styles call SetValue on FirstKeyTextProperty
        /// directly and bypass this setter, so change logic belongs in onFirstKeyTextChanged.
        /// </summary>
        public string FirstKeyText
        {
            get
            {
                return (string)GetValue(FirstKeyTextProperty);
            }
            set
            {
                SetValue(FirstKeyTextProperty, value);
            }
        }

        /// <summary>
        /// WPF calls this after FirstKeyText changes on an instance, including changes made through
        /// bindings. d is that instance and e holds the old and new text.
        /// </summary>
        private static void onFirstKeyTextChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            CodeDescription src = d as CodeDescription;

        }
        #endregion

        #region FirstKeyIsVisible
        /// <summary>
        /// Defaults to true, the same as SearchIsVisible and DescriptionIsVisible.
        /// </summary>
        public bool FirstKeyIsVisible
        {
            get
            {
                return (bool)GetValue(FirstKeyIsVisibleProperty);
            }
            set
            {
                SetValue(FirstKeyIsVisibleProperty, value);
            }
        }
        #endregion

        #region FirstKeyIsEnabled
        public bool FirstKeyIsEnabled
        {
            get
            {
                return (bool)GetValue(FirstKeyIsEnabledProperty);
            }
            set
            {
                SetValue(FirstKeyIsEnabledProperty, value);
            }
        }
        #endregion

        #region FirstKeyToolTip
        public string FirstKeyToolTip
        {
            get
            {
                return (string)GetValue(FirstKeyToolTipProperty);
            }
            set
            {
                SetValue(FirstKeyToolTipProperty, value);
            }
        }
        #endregion

        #region SecondKeyText
        public string SecondKeyText
        {
            get
            {
                return (string)GetValue(SecondKeyTextProperty);
            }
            set
            {
                SetValue(SecondKeyTextProperty, value);
            }
        }
        #endregion

        #region SecondKeyIsVisible
        /// <summary>
        /// Defaults to false, so the second key stays hidden until this is set.
        /// </summary>
        public bool SecondKeyIsVisible
        {
            get
            {
                return (bool)GetValue(SecondKeyIsVisibleProperty);
            }
            set
            {
                SetValue(SecondKeyIsVisibleProperty, value);
            }
        }
        #endregion

        #region SecondKeyIsEnabled
        public bool SecondKeyIsEnabled
        {
            get
            {
                return (bool)GetValue(SecondKeyIsEnabledProperty);
            }
            set
            {
                SetValue(SecondKeyIsEnabledProperty, value);
            }
        }
        #endregion

        #region SecondKeyToolTip
        public string SecondKeyToolTip
        {
            get
            {
                return (string)GetValue(SecondKeyToolTipProperty);
            }
            set
            {
                SetValue(SecondKeyToolTipProperty, value);
            }
        }
        #endregion

        #region ThirdKeyText
        public string ThirdKeyText
        {
            get
            {
                return (string)GetValue(ThirdKeyTextProperty);
            }
            set
            {
                SetValue(ThirdKeyTextProperty, value);
            }
        }
        #endregion

        #region ThirdKeyIsVisible
        /// <summary>
        /// Defaults to false, like SecondKeyIsVisible.
        /// </summary>
        public bool ThirdKeyIsVisible
        {
            get
            {
                return (bool)GetValue(ThirdKeyIsVisibleProperty);
            }
            set
            {
                SetValue(ThirdKeyIsVisibleProperty, value);
            }
        }
        #endregion

        #region ThirdKeyIsEnabled
        public bool ThirdKeyIsEnabled
        {
            get
            {
                return (bool)GetValue(ThirdKeyIsEnabledProperty);
            }
            set
            {
                SetValue(ThirdKeyIsEnabledProperty, value);
            }
        }
        #endregion

        #region ThirdKeyToolTip
        public string ThirdKeyToolTip
        {
            get
            {
                return (string)GetValue(ThirdKeyToolTipProperty);
            }
            set
            {
                SetValue(ThirdKeyToolTipProperty, value);
            }
        }
        #endregion

        #region SearchText
        public string SearchText
        {
            get
            {
                return (string)GetValue(SearchTextProperty);
            }
            set
            {
                SetValue(SearchTextProperty, value);
            }
        }
        #endregion

        #region SearchIsVisible
        public bool SearchIsVisible
        {
            get
            {
                return (bool)GetValue(SearchIsVisibleProperty);
            }
            set
            {
                SetValue(SearchIsVisibleProperty, value);
            }
        }
        #endregion

        #region SearchToolTip
        public string SearchToolTip
        {
            get
            {
                return (string)GetValue(SearchToolTipProperty);
            }
            set
            {
                SetValue(SearchToolTipProperty, value);
            }
        }
        #endregion

        #region DescriptionText
        public string DescriptionText
        {
            get
            {
                return (string)GetValue(DescriptionTextProperty);
            }
            set
            {
                SetValue(DescriptionTextProperty, value);
            }
        }
        #endregion

        #region DescriptionIsVisible
        public bool DescriptionIsVisible
        {
            get
            {
                return (bool)GetValue(DescriptionIsVisibleProperty);
            }
            set
            {
                SetValue(DescriptionIsVisibleProperty, value);
            }
        }
        #endregion

        #region DefaultSearchPropertyPath
        /// <summary>
        /// The handler reads this value at the moment the DataContext changes. Set it before
        /// assigning the DataContext for it to reach that DataContext's search property.
        /// </summary>
        public string DefaultSearchPropertyPath
        {
            get
            {
                return (string)GetValue(DefaultSearchPropertyPathProperty);
            }
            set
            {
                SetValue(DefaultSearchPropertyPathProperty, value);
            }
        }
        #endregion

        #region SearchPropertyPath
        /// <summary>
        /// Assigning a plain value here has no effect on the reset, because the handler needs a
        /// Binding on this property to find its path.
        /// </summary>
        public string SearchPropertyPath
        {
            get
            {
                return (string)GetValue(SearchPropertyPathProperty);
            }
            set
            {
                SetValue(SearchPropertyPathProperty, value);
            }
        }

        /// <summary>
        /// Called on every SearchPropertyPath change. Writing the default into the bound source
        /// happens in the DataContextChanged handler instead.
        /// </summary>
        private static void onSearchPropertyPathChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {

        }
        #endregion

        #region Mode (property)
        /// <summary>
        /// Like the other wrappers, this only reads and writes ModeProperty. Nothing in this class
        /// reacts when it changes.
        /// </summary>
        public EditableTextBlock.EditableTextBlockMode Mode
        {
            get
            {
                return (EditableTextBlock.EditableTextBlockMode)GetValue(ModeProperty);
            }
            set
            {
                SetValue(ModeProperty, value);
            }
        }
        #endregion

        #endregion
    }
}
