/*
 * Adds an attached Active flag. When the flag is true on a container, keyboard focus that lands on
 * the container itself is passed to an inner child. Setting the flag hooks or unhooks the focus
 * handler. When the handler runs, it picks the child by container type and focuses it.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using SolraDex.AlyCE.Presentation.WPF.Controls;
using SolraDex.AlyCE.Presentation.WPF.Controls.Core.Editors;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
        #region aetgy grid editor helper
        public static class GridEditorHelper
        {
            public static readonly DependencyProperty ActiveProperty =
                DependencyProperty.RegisterAttached("Active", typeof(bool), typeof(GridEditorHelper), new PropertyMetadata(false, OnActivePropertyChanged, OnActivePropertyCoerceValue));

            public static bool GetActive(DependencyObject obj)
            {
                return (bool)obj.GetValue(ActiveProperty);
            }

            public static void SetActive(DependencyObject obj, bool value)
            {
                obj.SetValue(ActiveProperty, value);
            }

            /// <summary>
            /// Turning the flag on also makes the element focusable, so it can receive focus in the
            /// first place. Turning it off unhooks the handler but leaves Focusable as it is.
            /// </summary>
            private static void OnActivePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
            {
                var uie = (UIElement)d;
                if ((bool)e.NewValue)
                {
                    uie.GotKeyboardFocus += GridEditorHelper_GotKeyboardFocus;
                    uie.Focusable = true;
                }
                else
                {
                    uie.GotKeyboardFocus -= GridEditorHelper_GotKeyboardFocus;
                }
            }

            /// <summary>
            /// Returns the value unchanged.
            /// </summary>
            private static object OnActivePropertyCoerceValue(DependencyObject d, object value)
            {
                return value;
            }

            private static void GridEditorHelper_GotKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
            {
                // The test is on the newly focused element, not the sender. When focus bubbles up
                // from a descendant that lacks the flag, the handler returns. This also keeps the
                // later Focus call from being handled again here.
                if (!GetActive((DependencyObject)e.NewFocus))
                    return;

                object focusableChild = null;

                if (sender is Decorator)
                {
                    focusableChild = ((Decorator)sender).Child;
                }
                else if (sender is ContentControl)
                {
                    focusableChild = ((ContentControl)sender).Content;
                }
                else if (sender is Panel)
                {
                    Panel p = (Panel)sender;

                    // Takes the first focusable child. Failing that, it takes the first
                    // ContentControl child whose content is a UIElement, unwrapping one more
                    // ContentControl layer if there is one. For example, a panel holding a
                    // TextBlock and then ContentControl→ContentControl→TextBox focuses the
                    // TextBox. A ContentControl sender whose content is not a UIElement gets no
                    // focus change.
                    foreach (UIElement c in p.Children)
                    {
                        if (c.Focusable)
                        {
                            focusableChild = c;
                            break;
                        }
                        else if (c is ContentControl
                            && ((ContentControl)c).Content is UIElement)
                        {
                            if (((ContentControl)c).Content is ContentControl
                                && ((ContentControl)((ContentControl)c).Content).Content is UIElement)
                            {
                                focusableChild = ((ContentControl)((ContentControl)c).Content).Content;
                                break;
                            }
                            else
                            {
                                focusableChild = ((ContentControl)c).Content;
                                break;
                            }
                        }
                    }
                }
                else
                {
                    // Any container that is not a Decorator, ContentControl or Panel makes
                    // focusing it throw.
                    throw new Exception(string.Format("Cannot handle an Editor of type '{0}'", sender.GetType()));
                }

                if (focusableChild != null)
                {
                    if (focusableChild is UIElement)
                    {
                        ((UIElement)focusableChild).Focus();
                    }
                }
            }
        }

        #endregion
}
