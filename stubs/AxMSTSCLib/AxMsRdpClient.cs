// Stand-in for the RDP ActiveX control (AxMSTSCLib, the aximp wrapper of mstscax.dll), which exists
// only on Windows: a plain control that the dispatcher forms host. Connect opens a TCP connection to
// Server:RDPPort (settings and credentials are kept, no RDP is spoken and no desktop is drawn) and
// raises OnConnected and OnLoginComplete when the port answers, OnDisconnected (reason 516, connect
// failed) when it does not; Disconnect closes it and raises OnDisconnected (reason 1, by the client).
// Events come on the thread that created the control.
using System;
using System.Drawing;
using System.Linq;
using System.Net.Sockets;
using System.Reflection;
using System.Reflection.Emit;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using MSTSCLib;

namespace AxMSTSCLib
{
    public class IMsTscAxEvents_OnDisconnectedEvent
    {
        public int discReason;

        public IMsTscAxEvents_OnDisconnectedEvent(int discReason)
        {
            this.discReason = discReason;
        }
    }

    public class IMsTscAxEvents_OnFatalErrorEvent
    {
        public int errorCode;

        public IMsTscAxEvents_OnFatalErrorEvent(int errorCode)
        {
            this.errorCode = errorCode;
        }
    }

    public class IMsTscAxEvents_OnWarningEvent
    {
        public int warningCode;

        public IMsTscAxEvents_OnWarningEvent(int warningCode)
        {
            this.warningCode = warningCode;
        }
    }

    public class IMsTscAxEvents_OnLogonErrorEvent
    {
        public int lError;

        public IMsTscAxEvents_OnLogonErrorEvent(int lError)
        {
            this.lError = lError;
        }
    }

    public delegate void IMsTscAxEvents_OnDisconnectedEventHandler(object sender, IMsTscAxEvents_OnDisconnectedEvent e);

    public delegate void IMsTscAxEvents_OnFatalErrorEventHandler(object sender, IMsTscAxEvents_OnFatalErrorEvent e);

    public delegate void IMsTscAxEvents_OnWarningEventHandler(object sender, IMsTscAxEvents_OnWarningEvent e);

    public delegate void IMsTscAxEvents_OnLogonErrorEventHandler(object sender, IMsTscAxEvents_OnLogonErrorEvent e);

    public class AxMsRdpClient5NotSafeForScripting : AxHost
    {
        public const int DisconnectedByClient = 1;
        public const int ConnectFailed = 516;

        private delegate void MessageCall(Control control, ref Message m);
        private delegate bool MessageQuery(Control control, ref Message m);

        // Control's own versions of the members that AxHost gives to the ActiveX object.
        private static readonly Action<Control> ControlCreateHandle = (Action<Control>)NonVirtualCall("CreateHandle", typeof(Action<Control>));
        private static readonly MessageCall ControlWndProc = (MessageCall)NonVirtualCall("WndProc", typeof(MessageCall));
        private static readonly MessageQuery ControlPreProcessMessage = (MessageQuery)NonVirtualCall("PreProcessMessage", typeof(MessageQuery));
        private static readonly Action<Control, EventArgs> ControlOnHandleCreated = (Action<Control, EventArgs>)NonVirtualCall("OnHandleCreated", typeof(Action<Control, EventArgs>));
        private static readonly Action<Control, EventArgs> ControlOnLostFocus = (Action<Control, EventArgs>)NonVirtualCall("OnLostFocus", typeof(Action<Control, EventArgs>));
        private static readonly Action<Control, bool> ControlSetVisibleCore = (Action<Control, bool>)NonVirtualCall("SetVisibleCore", typeof(Action<Control, bool>));
        private static readonly Func<Control, char, bool> ControlIsInputChar = (Func<Control, char, bool>)NonVirtualCall("IsInputChar", typeof(Func<Control, char, bool>));
        private static readonly Func<Control, char, bool> ControlProcessMnemonic = (Func<Control, char, bool>)NonVirtualCall("ProcessMnemonic", typeof(Func<Control, char, bool>));
        private static readonly Func<Control, Rectangle, SizeF, BoundsSpecified, Rectangle> ControlGetScaledBounds =
            (Func<Control, Rectangle, SizeF, BoundsSpecified, Rectangle>)NonVirtualCall("GetScaledBounds", typeof(Func<Control, Rectangle, SizeF, BoundsSpecified, Rectangle>));
        private static readonly FieldInfo InstanceField = typeof(AxHost).GetField("instance", BindingFlags.Instance | BindingFlags.NonPublic);
        private readonly Ocx _ocx = new Ocx();
        private readonly SynchronizationContext _context;
        private TcpClient _connection;

        public AxMsRdpClient5NotSafeForScripting() : base("4eb89ff4-7f78-4a0f-8b8d-2bf02e94e4b2")
        {
            _context = SynchronizationContext.Current;
            // The OCX that GetOcx returns (AxHost keeps it in its field "instance").
            if (InstanceField != null) InstanceField.SetValue(this, _ocx);
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint, true);
            Server = string.Empty;
            UserName = string.Empty;
            Domain = string.Empty;
            ColorDepth = 16;
        }

        public event EventHandler OnConnected;
        public event EventHandler OnLoginComplete;
        public event IMsTscAxEvents_OnDisconnectedEventHandler OnDisconnected;
        public event IMsTscAxEvents_OnFatalErrorEventHandler OnFatalError;
        public event IMsTscAxEvents_OnWarningEventHandler OnWarning;
        public event IMsTscAxEvents_OnLogonErrorEventHandler OnLogonError;

        public string Server { get; set; }
        public string UserName { get; set; }
        public string Domain { get; set; }
        public bool FullScreen { get; set; }
        public int DesktopWidth { get; set; }
        public int DesktopHeight { get; set; }
        public int ColorDepth { get; set; }

        /// <summary>1 while connected, else 0.</summary>
        public short Connected { get; private set; }

        public IMsRdpClientAdvancedSettings5 AdvancedSettings5
        {
            get { return _ocx; }
        }

        public IMsRdpClientAdvancedSettings6 AdvancedSettings6
        {
            get { return _ocx; }
        }

        public IMsTscSecuredSettings SecuredSettings
        {
            get { return _ocx; }
        }

        public void Connect()
        {
            var server = Server;
            var port = _ocx.RDPPort;
            Task.Run(() =>
            {
                var client = new TcpClient();
                try
                {
                    if (!client.ConnectAsync(server, port).Wait(5000)) throw new TimeoutException();
                }
                catch (Exception)
                {
                    client.Close();
                    Raise(() => OnDisconnected?.Invoke(this, new IMsTscAxEvents_OnDisconnectedEvent(ConnectFailed)));
                    return;
                }
                Raise(() =>
                {
                    _connection = client;
                    Connected = 1;
                    Invalidate();
                    OnConnected?.Invoke(this, EventArgs.Empty);
                    OnLoginComplete?.Invoke(this, EventArgs.Empty);
                });
            });
        }

        public void Disconnect()
        {
            Raise(() =>
            {
                if (Connected == 0) return;
                Connected = 0;
                _connection?.Close();
                _connection = null;
                Invalidate();
                OnDisconnected?.Invoke(this, new IMsTscAxEvents_OnDisconnectedEvent(DisconnectedByClient));
            });
        }

        private void Raise(Action action)
        {
            if (_context != null) _context.Post(_ => action(), null);
            else action();
        }

        /// <summary>AxHost creates the window of the ActiveX object; this control has a plain one.</summary>
        protected override void CreateHandle()
        {
            ControlCreateHandle(this);
        }

        /// <summary>AxHost hands the messages to the ActiveX object; here the control handles them.</summary>
        protected override void WndProc(ref Message m)
        {
            ControlWndProc(this, ref m);
        }

        public override bool PreProcessMessage(ref Message msg)
        {
            return ControlPreProcessMessage(this, ref msg);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            ControlOnHandleCreated(this, e);
        }

        protected override void OnLostFocus(EventArgs e)
        {
            ControlOnLostFocus(this, e);
        }

        protected override void SetVisibleCore(bool value)
        {
            ControlSetVisibleCore(this, value);
        }

        protected override bool IsInputChar(char charCode)
        {
            return ControlIsInputChar(this, charCode);
        }

        protected override bool ProcessMnemonic(char charCode)
        {
            return ControlProcessMnemonic(this, charCode);
        }

        protected override Rectangle GetScaledBounds(Rectangle bounds, SizeF factor, BoundsSpecified specified)
        {
            return ControlGetScaledBounds(this, bounds, factor, specified);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.Clear(Color.Black);
            var text = string.Format("RDP {0}\\{1} @ {2}:{3} - {4}", Domain, UserName, Server, _ocx.RDPPort,
                Connected != 0 ? "connesso" : "non connesso");
            using (var font = new Font(FontFamily.GenericSansSerif, 10f))
                e.Graphics.DrawString(text, font, Brushes.White, 8, 8);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                _connection?.Close();
                _connection = null;
            }
            // AxHost releases its OCX as a COM object; this one is not.
            if (InstanceField != null) InstanceField.SetValue(this, null);
            base.Dispose(disposing);
        }

        /// <summary>A method of Control called past AxHost's override of it.</summary>
        private static Delegate NonVirtualCall(string name, Type delegateType)
        {
            var invoke = delegateType.GetMethod("Invoke");
            var parameters = invoke.GetParameters().Select(p => p.ParameterType).ToArray();
            var method = typeof(Control).GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public, null, parameters.Skip(1).ToArray(), null);
            var call = new DynamicMethod("Control" + name, invoke.ReturnType, parameters, typeof(AxMsRdpClient5NotSafeForScripting), true);
            var il = call.GetILGenerator();
            for (short i = 0; i < parameters.Length; i++) il.Emit(OpCodes.Ldarg, i);
            il.Emit(OpCodes.Call, method);
            il.Emit(OpCodes.Ret);
            return call.CreateDelegate(delegateType);
        }

        /// <summary>The settings objects and the non-scriptable interface of the control.</summary>
        private sealed class Ocx : IMsRdpClientAdvancedSettings6, IMsTscSecuredSettings, IMsRdpClientNonScriptable3
        {
            public Ocx()
            {
                RDPPort = 3389;
            }

            public int RDPPort { get; set; }
            public string ClearTextPassword { private get; set; }
            public bool SmartSizing { get; set; }
            public bool RedirectDrives { get; set; }
            public bool RedirectPrinters { get; set; }
            public bool RedirectPorts { get; set; }
            public bool RedirectSmartCards { get; set; }
            public bool RedirectClipboard { get; set; }
            public string StartProgram { get; set; }
            public bool EnableCredSspSupport { get; set; }
            public bool NegotiateSecurityLayer { get; set; }
        }
    }

    public class AxMsRdpClient6NotSafeForScripting : AxMsRdpClient5NotSafeForScripting
    {
    }
}
