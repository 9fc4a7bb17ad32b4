// Stand-in for the DevExpress XAF application framework (not served by any registry): application,
// frames and windows, dashboard views, model nodes and the show-view strategy, with the members the MES
// views call. A dashboard view shows the controls its creator hands it, one nested frame each, inside a
// layout control; a Windows Forms window hosts the view in a panel named "viewSitePanel".
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.ExpressApp.Model;
using DevExpress.ExpressApp.Win.Layout;
using DevExpress.ExpressApp.Win.Templates;

namespace DevExpress.ExpressApp
{
    /// <summary>Unit of work over the application's data.</summary>
    public interface IObjectSpace
    {
    }

    public interface IObjectSpaceProvider
    {
        IObjectSpace CreateObjectSpace();
    }

    /// <summary>Names the kind of window or frame a template is made for.</summary>
    public sealed class TemplateContext
    {
        public static readonly TemplateContext View = new TemplateContext("View");
        public static readonly TemplateContext ApplicationWindow = new TemplateContext("ApplicationWindow");

        public string Name { get; }

        public TemplateContext(string name)
        {
            Name = name;
        }

        public static implicit operator string(TemplateContext context) => context?.Name;

        public override string ToString() => Name;
    }

    public enum TargetWindow
    {
        Default,
        Current,
        NewWindow,
        NewModalWindow
    }

    public class Controller
    {
    }

    public abstract class View
    {
        protected View(IObjectSpace objectSpace, string id)
        {
            ObjectSpace = objectSpace;
            Id = id;
        }

        public string Id { get; }
        public IObjectSpace ObjectSpace { get; }

        /// <summary>The view's root control, Nothing until CreateControls.</summary>
        public Control Control { get; private set; }

        public event EventHandler ControlsCreated;

        public void CreateControls()
        {
            if (Control != null) return;
            Control = CreateControlsCore();
            ControlsCreated?.Invoke(this, EventArgs.Empty);
        }

        protected abstract Control CreateControlsCore();
    }

    /// <summary>A view made of items; each item control is shown in a nested frame of the layout.</summary>
    public class DashboardView : View
    {
        public DashboardView(IObjectSpace objectSpace, string id) : base(objectSpace, id)
        {
        }

        /// <summary>Creates the controls of the items when the view's controls are created.</summary>
        public IList<Func<Control>> Items { get; } = new List<Func<Control>>();

        protected override Control CreateControlsCore()
        {
            var layout = new XafLayoutControl { Dock = DockStyle.Fill, Name = Id };
            layout.BeginUpdate();
            foreach (var item in Items)
            {
                var frame = new NestedFrameTemplate { Dock = DockStyle.Fill };
                var content = item();
                content.Dock = DockStyle.Fill;
                frame.Controls.Add(content);
                layout.Controls.Add(frame);
            }
            layout.EndUpdate();
            return layout;
        }
    }

    public class Frame
    {
        public Frame(XafApplication application, TemplateContext context)
        {
            Application = application;
            Context = context;
        }

        public XafApplication Application { get; }
        public TemplateContext Context { get; }
        public View View { get; private set; }

        public virtual void SetView(View view)
        {
            View = view;
        }
    }

    public class Window : Frame
    {
        public Window(XafApplication application, TemplateContext context, IList<Controller> controllers, bool isMain)
            : base(application, context)
        {
            Controllers = controllers ?? new List<Controller>();
            IsMain = isMain;
        }

        public IList<Controller> Controllers { get; }
        public bool IsMain { get; }
    }

    public class ShowViewParameters
    {
        public View CreatedView { get; set; }
        public TargetWindow TargetWindow { get; set; }
    }

    public class ShowViewSource
    {
        public ShowViewSource(Frame sourceFrame, object sourceAction)
        {
            SourceFrame = sourceFrame;
            SourceAction = sourceAction;
        }

        public Frame SourceFrame { get; }
        public object SourceAction { get; }
    }

    public abstract class ShowViewStrategyBase
    {
        protected ShowViewStrategyBase(XafApplication application)
        {
            Application = application;
        }

        public XafApplication Application { get; }

        public abstract void ShowView(ShowViewParameters parameters, ShowViewSource showViewSource);
    }

    public class LogonEventArgs : EventArgs
    {
        public LogonEventArgs(object logonParameters)
        {
            LogonParameters = logonParameters;
        }

        public object LogonParameters { get; }
    }

    public class CreateCustomTemplateEventArgs : EventArgs
    {
        public CreateCustomTemplateEventArgs(XafApplication application, TemplateContext context)
        {
            Application = application;
            Context = context;
        }

        public XafApplication Application { get; }
        public TemplateContext Context { get; }
        public object Template { get; set; }
    }

    /// <summary>Logon through the application's security: keeps the logon parameters and the user.</summary>
    public class SecurityStrategy
    {
        public object LogonParameters { get; set; }
        public bool IsAuthenticated { get; private set; }
        public IObjectSpace LogonObjectSpace { get; private set; }

        public virtual void Logon(IObjectSpace objectSpace)
        {
            LogonObjectSpace = objectSpace;
            IsAuthenticated = true;
        }
    }

    /// <summary>The application: model, security, object spaces, frames, windows and views.</summary>
    public class XafApplication
    {
        private IObjectSpaceProvider _objectSpaceProvider;

        public string ApplicationName { get; private set; }
        public IModelApplication Model { get; } = new ModelNode("Application");
        public SecurityStrategy Security { get; set; } = new SecurityStrategy();
        public ShowViewStrategyBase ShowViewStrategy { get; set; }
        public object SplashScreen { get; set; }
        public bool IsInitializing { get; private set; }

        public event EventHandler<CreateCustomTemplateEventArgs> CreateCustomTemplate;

        public void BeginInit()
        {
            IsInitializing = true;
        }

        public void EndInit()
        {
            IsInitializing = false;
        }

        public void Setup(string applicationName, IObjectSpaceProvider objectSpaceProvider)
        {
            ApplicationName = applicationName;
            _objectSpaceProvider = objectSpaceProvider;
        }

        public IObjectSpace CreateObjectSpace()
        {
            if (_objectSpaceProvider == null)
                throw new InvalidOperationException("The application is not set up.");
            return _objectSpaceProvider.CreateObjectSpace();
        }

        public Frame CreateFrame(TemplateContext context)
        {
            OnCreateCustomTemplate(context);
            return new Frame(this, context);
        }

        public virtual Window CreateWindow(TemplateContext context, IList<Controller> controllers, bool isMain)
        {
            OnCreateCustomTemplate(context);
            return new Window(this, context, controllers, isMain);
        }

        public virtual DashboardView CreateDashboardView(IObjectSpace objectSpace, string dashboardViewId, bool isRoot)
        {
            return new DashboardView(objectSpace, dashboardViewId);
        }

        protected void OnCreateCustomTemplate(TemplateContext context)
        {
            CreateCustomTemplate?.Invoke(this, new CreateCustomTemplateEventArgs(this, context));
        }
    }
}

namespace DevExpress.ExpressApp.Win
{
    public class WinApplication : XafApplication
    {
        public override Window CreateWindow(TemplateContext context, IList<Controller> controllers, bool isMain)
        {
            OnCreateCustomTemplate(context);
            return new WinWindow(this, context, controllers, isMain);
        }
    }

    /// <summary>A window shown as a form; the view sits in the panel "viewSitePanel".</summary>
    public class WinWindow : Window
    {
        private readonly DevExpress.XtraEditors.PanelControl _viewSite;

        public WinWindow(XafApplication application, TemplateContext context, IList<Controller> controllers, bool isMain)
            : base(application, context, controllers, isMain)
        {
            _viewSite = new DevExpress.XtraEditors.PanelControl { Name = "viewSitePanel", Dock = DockStyle.Fill };
            Form = new Form { ClientSize = new Size(800, 500) };
            Form.Controls.Add(_viewSite);
        }

        public Form Form { get; }

        public override void SetView(View view)
        {
            base.SetView(view);
            Form.Text = view?.Id ?? "";
            if (view == null) return;
            if (view.Control != null)
                PlaceView(view);
            else
                view.ControlsCreated += (s, e) => PlaceView(view);
        }

        private void PlaceView(View view)
        {
            _viewSite.Controls.Clear();
            _viewSite.Controls.Add(view.Control);
        }
    }
}

namespace DevExpress.ExpressApp.Win.Layout
{
    /// <summary>Lays out the view items; BeginUpdate/EndUpdate suspend the layout.</summary>
    public class XafLayoutControl : Panel
    {
        private int _updates;

        public void BeginUpdate()
        {
            if (_updates++ == 0) SuspendLayout();
        }

        public void EndUpdate()
        {
            if (_updates > 0 && --_updates == 0) ResumeLayout(true);
        }
    }
}

namespace DevExpress.ExpressApp.Win.Templates
{
    /// <summary>The frame that shows one dashboard item.</summary>
    public class NestedFrameTemplate : UserControl
    {
    }
}

namespace DevExpress.ExpressApp.Model
{
    public interface IModelNode
    {
        IModelNode GetNode(string id);
        T GetValue<T>(string name);
        void SetValue<T>(string name, T value);
    }

    public interface IModelApplication : IModelNode
    {
    }

    /// <summary>A node of the application model: named values and child nodes (made on first use).</summary>
    public class ModelNode : IModelApplication
    {
        private readonly Dictionary<string, ModelNode> _nodes = new Dictionary<string, ModelNode>();
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();

        public ModelNode(string id)
        {
            Id = id;
        }

        public string Id { get; }

        public IModelNode GetNode(string id)
        {
            if (!_nodes.TryGetValue(id, out var node))
                _nodes[id] = node = new ModelNode(id);
            return node;
        }

        public T GetValue<T>(string name)
        {
            return _values.TryGetValue(name, out var value) ? (T)value : default(T);
        }

        public void SetValue<T>(string name, T value)
        {
            _values[name] = value;
        }
    }
}

namespace DevExpress.ExpressApp.Utils
{
    /// <summary>Flags by key; a key never set reads False.</summary>
    public class BoolList
    {
        private readonly Dictionary<string, bool> _values = new Dictionary<string, bool>();

        public bool this[string key]
        {
            get => _values.TryGetValue(key ?? "", out var value) && value;
            set => _values[key ?? ""] = value;
        }
    }
}

namespace DevExpress.ExpressApp.DC
{
    public interface ITypesInfo
    {
    }

    /// <summary>The business classes known to the application.</summary>
    public class TypesInfo : ITypesInfo
    {
        private readonly List<Type> _entities = new List<Type>();

        public IList<Type> Entities => _entities.AsReadOnly();

        public void RegisterEntities(params Type[] types)
        {
            foreach (var t in types)
                if (!_entities.Contains(t)) _entities.Add(t);
        }
    }
}
