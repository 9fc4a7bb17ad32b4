/*
 * A keyboard shortcut made of a key, optional modifiers, a visibility scope and an Action.
 * Modifiers and scope are set through With, which returns the same instance so calls can be
 * chained. Equality and hash code depend only on Key and Modifiers, and duplicate checks in
 * shortcut lists rely on this. Dispose drops the Action.
 */
using System;
using System.Collections.Generic;
using System.Windows.Input;

namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
    public abstract class BaseShortcut : IDisposable
    {
        public enum Scope
        {
            /// <summary> Scope locale.</summary>
            Internal = 0,

            /// <summary> Scope di tipo in ingresso.</summary>
            External = 1,

            /// <summary> Form scope.</summary>
            Form = 2,

            VisualTree = 3,

            Application = 4
        }

        /// <summary>
        /// Key.None is rejected, so every shortcut has a real key. Modifiers starts as None and
        /// Visibility as Internal, which makes a new shortcut private.
        /// </summary>
        protected BaseShortcut(Key key, Action action)
        {
            if (key == Key.None)
            {
                throw new ArgumentException("Key.None unsupported", "key");
            }
            this.Key = key;
            Modifiers = ModifierKeys.None;
            Action = action;
        }

        public Key Key { get; private set; }

        public ModifierKeys Modifiers { get; protected set; }

        /// <summary>
        /// Both branches amount to combining with OR, because None is zero. For example,
        /// With(Control).With(Shift) yields Control|Shift, and modifiers can never be removed this
        /// way.
        /// </summary>
        public BaseShortcut With(ModifierKeys modifier)
        {
            // Il modificatore può solo crescere
            if (!Modifiers.Equals(ModifierKeys.None))
            {
                Modifiers |= modifier;
                return this;
            }
            Modifiers = modifier;

            return this;
        }

        public Scope Visibility { get; private set; }

        public BaseShortcut With(Scope visibility)
        {
            Visibility = visibility;
            return this;
        }

        public bool IsPrivate
        {
            get { return Visibility == Scope.Internal; }
        }

        public Action Action { get; private set; }

        /// <summary>
        /// Puts modifiers in the fixed order Ctrl, Shift, Alt before the key and joins them with
        /// '+'. For example, F5 with Shift and Control gives "Ctrl+Shift+F5". Other modifier flags
        /// are not shown.
        /// </summary>
        public string Text
        {
            get
            {
                var text = Key.ToString();

                if (Modifiers == ModifierKeys.None)
                {
                    return text;
                }

                IList<string> tokens = new List<string>();

                if ((Modifiers & ModifierKeys.Control) == ModifierKeys.Control)
                {
                    tokens.Add("Ctrl");
                }
                if ((Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift)
                {
                    tokens.Add("Shift");
                }
                if ((Modifiers & ModifierKeys.Alt) == ModifierKeys.Alt)
                {
                    tokens.Add("Alt");
                }

                tokens.Add(text);

                return string.Join("+", tokens);
            }
        }

        public bool IsShortcutInOperation { get; internal set; }

        public override string ToString()
        {
            return string.Format("Key: {0}, Modifiers: {1}, Visibility: {2}", Key, Modifiers, Visibility);
        }

        /// <summary>
        /// Visibility and Action are ignored, so two shortcuts on the same keys are equal even when
        /// their scopes or actions differ.
        /// </summary>
        public bool Equals(BaseShortcut other)
        {
            return Key == other.Key &&
                   Modifiers == other.Modifiers;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj))
            {
                return false;
            }
            return obj is BaseShortcut && Equals((BaseShortcut) obj);
        }

        /// <summary>
        /// Uses the same two fields as Equals, so equal shortcuts hash alike; unchecked lets the
        /// multiplication wrap.
        /// </summary>
        public override int GetHashCode()
        {
            unchecked
            {
                return (((int) Key)*397) ^ ((int) Modifiers);
            }
        }

        #region Implementation of IDisposable
        /// <summary>
        /// Clears the Action so the shortcut no longer refers to its target; the instance keeps its
        /// key and still compares equal.
        /// </summary>
        public void Dispose()
        {
            Action = null;
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
