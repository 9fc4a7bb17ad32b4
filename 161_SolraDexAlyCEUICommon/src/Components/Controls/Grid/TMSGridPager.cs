/*
 * Builds a horizontal pager bar with four image buttons around a status label and drives it from a
 * small view model that knows the visible row range and the total row count. Init fixes a minimum
 * width, creates the controls and creates the ModelBinder; Subscribe then binds a grid's total
 * rows, visible view and requested top row to that view model. Each button's command moves
 * TopRowToSend, and each enabling check compares TopRow, BottomRow and NumRows. Dispose releases
 * the view model and the binder.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
    public class TMSGridPager : TMSFrame, IComplexControlService, IWithBinderService, ICanSubscribeSetBinding
    {
        #region Constructors
        public TMSGridPager()
            : base(false)
        {
            // A horizontal stack places the controls left to right in AddControls order: first,
            // previous, label, next, last.
            LayoutManager = new StackLayoutManager(Orientation.Horizontal, false);
        }
        #endregion
        #region Properties
        public INotifyPropertyChanged DataContext { get; private set; }
        public IBinder Binder { get; private set; }
        #endregion

        #region Methods
        /// <summary>
        /// Binder is created inside InternalSetup, so Init must run before Subscribe, which adds
        /// bindings to it.
        /// </summary>
        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);

            UpdateComponentWidth();
            InternalSetup();
        }

        /// <summary>
        /// Enforces a 300-pixel minimum width. A size of 250 becomes 300, and 400 is left as is.
        /// The adjusted size is written back through ILayoutInfoSet.
        /// </summary>
        private void UpdateComponentWidth()
        {
            var size = LayoutInfo.Size;

            if (size.Width >= 300)
            {
                return;
            }

            size.Width = 300;
            ((ILayoutInfoSet)LayoutInfo).Size = size;
        }

        private void InternalSetup()
        {
            var btnFirstPage = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "grid_firstpage",
                Tooltip = GetString(59637),
                LayoutInfo = new StackLayoutInfo(Dim)
                {
                    Margin = new Thickness(Margin)
                }
            };

            // Alt+W, Alt+A, Alt+D and Alt+S are given Form scope, which is the scope
            // CreateExternalShortcuts collects from the child controls.
            btnFirstPage
                .AddShortcut(Key.W)
                .With(ModifierKeys.Alt)
                .With(BaseShortcut.Scope.Form);

            AddControls(btnFirstPage);

            var btnPrevPage = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "grid_prevpage",
                Tooltip = GetString(59635),
                LayoutInfo = new StackLayoutInfo(Dim)
                {
                    Margin = new Thickness(Margin)
                }
            };

            btnPrevPage
                .AddShortcut(Key.A)
                .With(ModifierKeys.Alt)
                .With(BaseShortcut.Scope.Form);

            AddControls(btnPrevPage);

            var lblCurrentPage = new TMSLabel
            {
                Alignment = TMSLabel.LabelAlignment.Center,
                LayoutInfo = new StackLayoutInfo(180)
                {
                    Margin = new Thickness(Margin)
                }
            };

            AddControls(lblCurrentPage);

            var btnNextPage = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "grid_nextpage",
                Tooltip = GetString(59636),
                LayoutInfo = new StackLayoutInfo(Dim)
                {
                    Margin = new Thickness(Margin)
                }
            };

            btnNextPage
                .AddShortcut(Key.D)
                .With(ModifierKeys.Alt)
                .With(BaseShortcut.Scope.Form);

            AddControls(btnNextPage);

            var btnLastPage = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "grid_lastpage",
                Tooltip = GetString(59632),
                LayoutInfo = new StackLayoutInfo(Dim)
                {
                    Margin = new Thickness(Margin)
                }
            };

            btnLastPage
                .AddShortcut(Key.S)
                .With(ModifierKeys.Alt)
                .With(BaseShortcut.Scope.Form);

            AddControls(btnLastPage);

            // The pager passes itself as the IComplexControlService, which is also how the view
            // model reaches the message context.
            var vm = new TMSGridPagerViewModel(this);

            Binder = new ModelBinder(vm);

            // Each button binds an action method and its enabling method by name. The label
            // caption follows Status, which is refreshed when NumRows or GridViewVisible changes.
            Binder.Add(btnFirstPage, new CommandPropertyBindingConfig("GoToFirstRow", "CanGoToFirstRow"));
            Binder.Add(btnPrevPage, new CommandPropertyBindingConfig("GoToPreviousRows", "CanGoToPreviousRows"));
            Binder.Add(btnNextPage, new CommandPropertyBindingConfig("GoToNextRows", "CanGoToNextRows"));
            Binder.Add(btnLastPage, new CommandPropertyBindingConfig("GoToLastRows", "CanGoToLastRows"));
            Binder.Add(lblCurrentPage, new CaptionPropertyBindingConfig("Status"));

            DataContext = vm;
        }

        /// <summary>
        /// The handler must be a BaseComponent, or an exception is thrown. A component that is not
        /// a TMSGrid only logs a warning and is still bound. The three configs feed the total, the
        /// visible view and the requested top row between the component and the view model.
        /// </summary>
        void ICanSubscribeSetBinding.Subscribe(ICanHandleSetBinding handler)
        {
            if (handler == null)
            {
                throw new ArgumentNullException("handler");
            }

            var component = handler as BaseComponent;

            if (component == null)
            {
                throw new ArgumentException(string.Format("Expected 'BaseComponent' but was '{0}'", handler.GetType().Name));
            }

            if (!(component is TMSGrid))
            {
                if (BaseComponent.Logger.IsWarnEnabled())
                    BaseComponent.Logger.Warn("Expected 'TMSGrid' but was '{0}'", component.GetType().Name);
            }

            Binder.Add(component, new GridRowTotalPropertyBindingConfig("NumRows"));
            Binder.Add(component, new GridViewVisibleTopPropertyBindingConfig("GridViewVisible"));
            Binder.Add(component, new GridRowVisibleTopPropertyBindingConfig("TopRowToSend"));
        }

        IMessageContextService IComplexControlService.GetMessageContextService()
        {
            // Created on the first request and reused afterwards.
            return _messageContext ?? (_messageContext = new WrappedMessageContextService(this));
        }

        protected override IEnumerable<BaseShortcut> CreateExternalShortcuts()
        {
            // Returns the base shortcuts plus each child control's Form-scoped shortcuts, so the
            // button keys work across the whole form.
            var shorcuts = new List<BaseShortcut>(base.CreateExternalShortcuts());

            foreach (var item in this.GetControls())
            {
                shorcuts.AddRange(item.Shortcuts.Where(s => s.Visibility == BaseShortcut.Scope.Form));
            }

            return shorcuts;
        }

        public void InitializeShortcut()
        {
        }

        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            // The view model is disposed only if it implements IDisposable; the binder is disposed
            // afterwards, and both references are cleared.
            if (DataContext as IDisposable != null)
            {
                (DataContext as IDisposable).Dispose();
            }
            DataContext = null;


            if (Binder != null)
            {
                Binder.Dispose();
            }
            Binder = null;
        }

        #endregion

        #region Fields
        private IMessageContextService _messageContext;
        /// <summary>
        /// Dim is the width given to each button, and Margin is the uniform spacing around every
        /// control.
        /// </summary>
        private const int Dim = 25;
        private const int Margin = 5;
        #endregion
    }

    internal class TMSGridPagerViewModel : BaseComplexControlViewModel
    {
        #region Constructors
        public TMSGridPagerViewModel(IComplexControlService service)
            : base(service)
        { }
        #endregion

        #region Properties
        /// <summary>
        /// Rows are numbered from 1, so 1 requests the very first row.
        /// </summary>
        public void GoToFirstRow()
        {
            TopRowToSend = 1;
        }

        public long RowsInPage
        {
            get
            {
                // Without a visible view, a page counts as 50 rows.
                return GridViewVisible == null ? 50 : GridViewVisible.CountVisibleRow;
            }
        }

        public TMSGridViewVisible GridViewVisible
        {
            get
            {
                return _tmsGridViewVisible;
            }
            set
            {
                // An equal value is ignored. A new view refreshes Status, because TopRow and
                // BottomRow are read from it.
                if (Equals(_tmsGridViewVisible, value))
                {
                    return;
                }

                _tmsGridViewVisible = value;

                NotifyPropertyChanged("Status");
            }
        }

        public bool CanGoToFirstRow()
        {
            // With no visible view, TopRow is 0, so this returns false.
            return TopRow > 1;
        }

        public void GoToPreviousRows()
        {
            // Clamped at 1. For example, top 120 with a page of 50 goes to 70, and top 30 goes to
            // 1 rather than -20.
            var newIndex = TopRow - RowsInPage; 
            TopRowToSend = Math.Max(1, newIndex);
        }

        public bool CanGoToPreviousRows()
        {
            return TopRow > 1;
        }

        public void GoToNextRows()
        {
            // Clamped at the total. For example, bottom 100 of 120 goes to 101, and bottom 120
            // asks for 121, which is capped to 120.
            var newIndex = BottomRow + 1;
            var maxRows = NumRows;
            TopRowToSend = Math.Min(newIndex, maxRows);
        }

        public bool CanGoToNextRows()
        {
            // With no visible view, BottomRow is 0, so next is enabled whenever there is at least
            // one row.
            var lastRow = BottomRow + 1;
            var lastFindedRow = NumRows;
            // Example: rows 51-100 visible out of 120 gives 101 <= 120, so next is enabled; with
            // rows 71-119 visible, 120 <= 120 is true.
            return lastRow <= lastFindedRow;
        }

        public void GoToLastRows()
        {
            // The requested top row is the last row itself.
            var maxRows = NumRows;
            TopRowToSend = maxRows;
        }

        public bool CanGoToLastRows()
        {
            // Example: top 1, page 50, NumRows 120 gives 51 <= 120, so last is enabled.
            var lastRow = TopRow + RowsInPage; 
            var lastFindedRow = NumRows;
            return lastRow <= lastFindedRow;
        }

        public long TopRowToSend
        {
            get
            {
                return _topVisibleRowToSend;
            }
            set
            {
                // Notifies even when the value is unchanged, so pressing the same button again
                // sends the same row again.
                _topVisibleRowToSend = value;
                NotifyPropertyChanged("TopRowToSend");
            }
        }

        public long TopRow
        {
            get
            {
                return _tmsGridViewVisible == null ? 0 : _tmsGridViewVisible.TopVisibleRow;
            }
        }

        public long BottomRow
        {
            get
            {
                return GridViewVisible == null ? 0 : GridViewVisible.LastVisibleRow;
            }
        }

        public long NumRows
        {
            get
            {
                return _numRows;
            }
            set
            {
                // Unchanged totals are skipped. Both notifications are raised inside one
                // MessageContext scope.
                if (Equals(_numRows, value))
                {
                    return;
                }

                _numRows = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("NumRows");
                    NotifyPropertyChanged("Status");
                }
            }
        }

        public string Status
        {
            get
            {
                // Two coded texts surround the range. For example, rows 51 to 100 of 120 show the
                // first text, then "51-100", the second text and "120".
                return string.Format(
                    "{0} {1}-{2} {3} {4}",
                    FrameworkServices.MessageComposer.GetDescriptionFromCode(49601),
                    TopRow,
                    BottomRow,
                    FrameworkServices.MessageComposer.GetDescriptionFromCode(22529),
                    NumRows);
            }
        }
        #endregion

        #region Fields
        private TMSGridViewVisible _tmsGridViewVisible;
        private long _topVisibleRowToSend;
        private long _numRows;
        #endregion
    }
}
