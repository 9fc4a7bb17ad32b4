// Stand-in for the MES product (not in the repository and not served): its back-end configuration file,
// logon parameters, company setting and the XAF Windows application that builds the MES dashboards.
// A dashboard "<Name>Filtro_DashBoard" / "<Name>_Dashboard" lists the rows of the database table <Name>
// (see the XPO stand-in) in a grid; when the table has a column "Azienda" only the rows of the current
// company are shown (company 0 = the whole group).
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Security;
using System.Windows.Forms;
using System.Xml.Serialization;
using DevExpress.ExpressApp;
using DevExpress.ExpressApp.Win;
using DevExpress.ExpressApp.Xpo;
using MES.Module;

namespace MES.BusinessObjects
{
    /// <summary>MES users.</summary>
    public class EM90_UTENTI
    {
        public string Utente { get; set; }
        public string Descrizione { get; set; }
    }
}

namespace MES.Configuration
{
    /// <summary>TSMESBackEnd.cfg: the back-end settings, stored as XML.</summary>
    public class BackEndConfiguration
    {
        public DatabaseSettings DatabaseSettings { get; set; } = new DatabaseSettings();

        public static BackEndConfiguration LoadFromFile(string fileName, bool createDefault)
        {
            if (createDefault && !File.Exists(fileName))
                return new BackEndConfiguration();
            using (var reader = new StreamReader(fileName))
                return (BackEndConfiguration)new XmlSerializer(typeof(BackEndConfiguration)).Deserialize(reader);
        }

        public void SaveToFile(string fileName)
        {
            using (var writer = new StreamWriter(fileName))
                new XmlSerializer(typeof(BackEndConfiguration)).Serialize(writer, this);
        }
    }

    public class DatabaseSettings
    {
        public string DBUser { get; set; }
        /// <summary>Stored encoded (see DataFormat in the views).</summary>
        public string DBPassword { get; set; }
    }
}

namespace MES.Module
{
    public class CustomLogonParameters
    {
        public string Mode { get; private set; }
        public string Database { get; set; }
        public string Server { get; set; }
        public bool IntegratedSecurity { get; set; }
        public string OwnerName { get; set; }
        public SecureString OwnerPassword { get; set; }
        public string User { get; set; }
        public string Password { get; set; }

        /// <summary>Sets the business mode the logon is for.</summary>
        public void InitializeBG(string mode)
        {
            Mode = mode;
        }
    }

    /// <summary>Settings shared by the MES views: the current company.</summary>
    public class GlobalSettingsHelper
    {
        public static GlobalSettingsHelper Instance { get; } = new GlobalSettingsHelper();

        public decimal AziendaCorrente { get; set; }
    }

    public static class StringExtensions
    {
        public static SecureString ToSecureString(this string value)
        {
            var s = new SecureString();
            foreach (var c in value ?? "")
                s.AppendChar(c);
            s.MakeReadOnly();
            return s;
        }
    }
}

namespace DevExpress.UserSkins
{
    /// <summary>Marks the assembly that carries the MES skins.</summary>
    public class MESSkin
    {
    }
}

namespace AWM.BackEnd
{
    /// <summary>The MES Windows application.</summary>
    public class MESWindowsFormsApplication : WinApplication
    {
        public MESWindowsFormsApplication()
        {
            Security.LogonParameters = new CustomLogonParameters();
        }

        public string Mode { get; set; }

        /// <summary>The parameters of the last logon.</summary>
        public CustomLogonParameters LoggedOn { get; private set; }

        public void LoggingOnCore(LogonEventArgs args)
        {
            LoggedOn = (CustomLogonParameters)args.LogonParameters;
        }

        /// <summary>User model customizations are not kept by this stand-in: the model stays as it is.</summary>
        public void MyLoadUserDifferences()
        {
        }

        public override DashboardView CreateDashboardView(IObjectSpace objectSpace, string dashboardViewId, bool isRoot)
        {
            var view = base.CreateDashboardView(objectSpace, dashboardViewId, isRoot);
            var table = (objectSpace as XPObjectSpace)?.GetTable(TableName(dashboardViewId));
            var company = GlobalSettingsHelper.Instance.AziendaCorrente;
            view.Items.Add(() => CreateGrid(table, company));
            return view;
        }

        public static string TableName(string dashboardViewId)
        {
            foreach (var suffix in new[] { "Filtro_DashBoard", "_Dashboard" })
                if (dashboardViewId.EndsWith(suffix, StringComparison.OrdinalIgnoreCase))
                    return dashboardViewId.Substring(0, dashboardViewId.Length - suffix.Length);
            return dashboardViewId;
        }

        private static Control CreateGrid(DataTable table, decimal company)
        {
            var grid = new DataGridView { Name = "grid", ReadOnly = true, AllowUserToAddRows = false };
            if (table == null) return grid;
            var rows = new DataView(table);
            if (company != 0 && table.Columns.Contains("Azienda"))
                rows.RowFilter = "Azienda = " + company.ToString(System.Globalization.CultureInfo.InvariantCulture);
            grid.DataSource = rows;
            return grid;
        }
    }

    /// <summary>Shows each view in a new modal window.</summary>
    public class ModalShowViewStrategy : ShowViewStrategyBase
    {
        public ModalShowViewStrategy(XafApplication application) : base(application)
        {
        }

        public override void ShowView(ShowViewParameters parameters, ShowViewSource showViewSource)
        {
            var window = (WinWindow)Application.CreateWindow(TemplateContext.View, new List<Controller>(), false);
            window.SetView(parameters.CreatedView);
            parameters.CreatedView.CreateControls();
            window.Form.ShowDialog();
        }
    }
}

namespace BELREVIO.BackEnd
{
    /// <summary>The MES Windows application of the BELREVIO back end.</summary>
    public class MESWindowsFormsApplication : AWM.BackEnd.MESWindowsFormsApplication
    {
    }

    public class ModalShowViewStrategy : AWM.BackEnd.ModalShowViewStrategy
    {
        public ModalShowViewStrategy(XafApplication application) : base(application)
        {
        }
    }
}
