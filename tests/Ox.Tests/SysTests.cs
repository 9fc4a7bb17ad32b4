using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Serialization.Formatters.Binary;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Serialization;
using Ox.Sys;
using Ox.Sys.Helper;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.OxIO;
using Ox.Sys.JalsaLio.WSDictionnay;
using Ox.Sys.ModelException;
using Ox.Sys.Network;
using Ox.Sys.OxDiagnostics;
using Ox.Sys.OxSecurity;
using Xunit;

[assembly: MelneLinAssemblyContrat]

namespace Ox.Tests
{
    [MelneLinInfos(3, Name = "TestServices")]
    [MelneLinVirtualMethod(localId: 30010, localName: "ItemImport")]
    public interface ITestApplicationService
    {
        [MelneLinMethodInfos(30010, 2, Name = "ItemAdd")]
        void Add();

        [MelneLinMethodInfos(30020, 0)]
        void Get();
    }

    public class ResultServiceTests
    {
        [Fact]
        public void MergedResultsKeepTheWorstStatusAndAllMessages()
        {
            IResult merged = ResultServiceHelper.ArrayResultToResult(
                ResultServiceHelper.NewResultOK("first"),
                ResultServiceHelper.FormatNewWarning("second {0}", 2),
                ResultServiceHelper.FormatNewError("third {0}", 3));

            Assert.True(merged.IsError);
            Assert.Equal(500, merged.StatusCode);
            Assert.Equal("first" + Environment.NewLine + "second 2" + Environment.NewLine + "third 3", merged.ErrorDetails);
            Assert.True(ResultServiceHelper.IsMaintenanceMode(ResultServiceHelper.NewResultMaintenance()));
            Assert.Equal("The service is under maintenance.", ResultServiceHelper.NewResultMaintenance().ErrorDetails);
        }
    }

    public class ModelExceptionTests
    {
        [Fact]
        public void WrappedExceptionChainSurvivesSerialization()
        {
            Exception error = new InvalidOperationException("outer", new ArgumentException("inner"));
            OxWrapException wrapped = OxErrorHelper.WrapExceptionToSerialize(error, true);

            BinaryFormatter formatter = new BinaryFormatter();
            using (MemoryStream stream = new MemoryStream())
            {
                formatter.Serialize(stream, wrapped);
                stream.Position = 0;
                OxWrapException copy = (OxWrapException)formatter.Deserialize(stream);
                Assert.Equal("outer", copy.Message);
                Assert.Equal(typeof(InvalidOperationException).FullName, copy.TypeName);
                Assert.Equal(typeof(ArgumentException).FullName, ((OxWrapException)copy.InnerException).TypeName);
            }
        }

        [Fact]
        public void ResultErrorCarriesTheInnerFrameworkException()
        {
            OxTechnicalException inner = new OxTechnicalException("technical");
            IResult result = OxErrorHelper.GetResultError("failed", new Exception("wrapper", inner), true);
            Assert.True(result.IsError);
            Assert.Equal("failed", result.ErrorDetails);
            Assert.Same(inner, result.Error);
        }
    }

    public class HttpFormPostTests
    {
        private static int FreePort()
        {
            TcpListener l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        [Fact]
        public void FormIsPostedAndTheAnswerReturned()
        {
            int port = FreePort();
            string prefix = "http://127.0.0.1:" + port + "/ws/";
            using (HttpListener listener = new HttpListener())
            {
                listener.Prefixes.Add(prefix);
                listener.Start();
                string received = null, query = null;
                Thread server = new Thread(() =>
                {
                    HttpListenerContext ctx = listener.GetContext();
                    query = ctx.Request.Url.Query;
                    using (StreamReader reader = new StreamReader(ctx.Request.InputStream))
                        received = reader.ReadToEnd();
                    byte[] body = Encoding.UTF8.GetBytes("<ResultService/>");
                    ctx.Response.OutputStream.Write(body, 0, body.Length);
                    ctx.Response.Close();
                });
                server.IsBackground = true;
                server.Start();

                HttpFormPost post = new HttpFormPost(prefix + "call.aspx");
                post.NewFormValue("token", "a b&c");
                post.NewQueryValue(new System.Collections.Generic.KeyValuePair<string, string>("m", "Get"));
                IDataResult<string> result = HttpHelper.Transfert_FormPost(post);

                Assert.True(server.Join(10000));
                Assert.False(result.IsError, result.ErrorDetails);
                Assert.Equal("<ResultService/>", result.Data);
                Assert.Equal("token=a+b%26c", received);
                Assert.Equal("?m=Get", query);
            }
        }

        [Fact]
        public void RefusedConnectionGivesAnErrorResultAndAsksTheHandler()
        {
            HttpFormPost post = new HttpFormPost("http://127.0.0.1:" + FreePort() + "/none");
            int asked = 0;
            post.OnError += (sender, args) => { asked++; args.Retry = false; };
            IDataResult<string> result = HttpHelper.Transfert_FormPost(post);
            Assert.True(result.IsError);
            Assert.Equal(1, asked);
        }
    }

    public class AddressEntity : IEntity
    {
        public string City;
    }

    public sealed class CustomerValidator : AbstractServiceValidatorBase<CustomerEntity>
    {
        private static readonly EntityValidateHandlers<CustomerEntity> handlers = new EntityValidateHandlers<CustomerEntity> { ValidateName };

        private static void ValidateName(CustomerEntity customer, ResultService result)
        {
            if (string.IsNullOrEmpty(customer.Name))
            {
                result.AppendLine("Name is required");
                result.IsError = true;
            }
        }

        protected override EntityValidateHandlers<CustomerEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }

    [ServiceValidator(typeof(CustomerValidator))]
    public class CustomerEntity : IEntity
    {
        [ServicePropertyInfos(Order = 1)]
        public string Name;

        [ServicePropertyInfos("Addr", ServicePropertyOptions.None, Order = 2)]
        public AddressEntity Address;

        [IgnoreServicePropertyInfos]
        public int Internal;
    }

    public class EntityDescriptionTests
    {
        [Fact]
        public void MembersAreDescribedWithNestedEntityNames()
        {
            IDescriptionEntity description = ServicePropertyInfosHelper.GetDescriptionMemberEntity(typeof(CustomerEntity));
            var names = new System.Collections.Generic.List<string>();
            foreach (IDescriptionMemberEntity member in description)
                names.Add(member.Infos.Name);
            Assert.Equal(new[] { "Name", "Addr" }, names.ToArray());

            IDescriptionMemberEntity address = description.Members[1];
            Assert.True(address.DescriptionType.IsEntity);
            IDescriptionMemberEntity city = ((IDescriptionEntity)address.DescriptionType).Members[0];
            Assert.Equal("AddrCity", city.Infos.Name);
            Assert.Equal("Addr.City", city.Infos.FieldName);
        }

        [Fact]
        public void EntityIsValidatedByTheRulesOfItsValidator()
        {
            Assert.True(ServiceValidatorHelper.ValidateEntity(new CustomerEntity()).IsError);
            Assert.False(ServiceValidatorHelper.ValidateEntity(new CustomerEntity { Name = "Ada" }).IsError);
        }
    }

    public class WSDictionaryTests
    {
        [Fact]
        public void ContractsAreReadFromTheAssemblyAttributes()
        {
            IMelneLinAssemblyInfo assembly = OxRuntimeWSDictionnary.FactoryWSAssemblyInfos.NewWSAssemblyInfo(typeof(WSDictionaryTests).Assembly);
            IMelneLinInfos service = assembly.Find("TestServices");

            Assert.Same(typeof(ITestApplicationService), service.TypeOfContract);
            Assert.Equal("[3:2]", service.FindWSMethodByRef("ItemAdd").OxIdentifier);
            Assert.Equal("[3:0]", service.FindWSMethodByRef("Get").OxIdentifier);
            Assert.Equal(30010, service.FindWSMethodByRef("ItemImport").Identifier);
            Assert.Equal(2, service.FindAllWSMethod(2).Length);
        }
    }

    public class ImageHelperTests
    {
        [Fact]
        public void ImageHeaderIsReadFromTheStream()
        {
            using (System.Drawing.Bitmap bitmap = new System.Drawing.Bitmap(2, 2))
            using (MemoryStream stream = new MemoryStream())
            {
                bitmap.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
                stream.Position = 0;
                Assert.Equal(EnumImageHeader.Png, ImageHelper.GetImageHeader(stream));
            }
            Assert.Equal(EnumImageHeader.NotSupported, ImageHelper.GetImageHeader("RIFF"));
            Assert.Equal("image/png", ImageHelper.GetMediaTypeName(EnumImageHeader.Png));
        }
    }

    /// <summary>Content that carries a note of its own beside the bytes.</summary>
    public class NotedStreamObject : BinStreamObject
    {
        public string Note;

        public NotedStreamObject()
        {
        }

        public NotedStreamObject(byte[] bytes, string note)
            : base(bytes)
        {
            Note = note;
        }

        protected override void OnWriteXml(XmlWriter writer)
        {
            writer.WriteElementString("Note", Note);
        }

        protected override void OnReadXml(XmlReader reader)
        {
            if (reader.LocalName == "Note")
                Note = reader.ReadString();
        }

        protected override StreamObject NewStreamObject()
        {
            return new NotedStreamObject();
        }
    }

    public class StreamObjectXmlTests
    {
        [Fact]
        public void ElementsOfASubclassAreReadBack()
        {
            XmlSerializer serializer = new XmlSerializer(typeof(NotedStreamObject));
            NotedStreamObject written = new NotedStreamObject(new byte[] { 1, 2, 3 }, "second copy");
            StringWriter xml = new StringWriter();
            serializer.Serialize(xml, written);

            NotedStreamObject read = (NotedStreamObject)serializer.Deserialize(new StringReader(xml.ToString()));

            Assert.Equal("second copy", read.Note);
            Assert.Equal(written.StrBytes, read.StrBytes);
        }
    }

    public class DiagnosticsTests
    {
        private sealed class Recorder : TraceListener
        {
            public readonly StringBuilder Text = new StringBuilder();
            public override void Write(string message) { Text.Append(message); }
            public override void WriteLine(string message) { Text.AppendLine(message); }
        }

        [Fact]
        public void TraceOutputGoesToTheComponentListener()
        {
            Recorder recorder = new Recorder();
            using (OxTraceListenerComponent component = new OxTraceListenerComponent())
            {
                component.Listener = recorder;
                Trace.WriteLine("ox trace");
                Trace.Listeners.Remove(component);
            }
            Assert.Contains("ox trace", recorder.Text.ToString());
        }
    }

    public class CultureInfoHelperTests
    {
        [Fact]
        public void IsoLanguagesMapToTheSupportedCultures()
        {
            Assert.Equal(ValnetiaCultureInfo.de, CultureInfoHelper.GetValnetiaCultureInfo("DE"));
            Assert.True(CultureInfoHelper.IsSupported("fr"));
            Assert.False(CultureInfoHelper.IsSupported("ja"));
        }
    }

    public class IdentityTests
    {
        [Fact]
        public void RefusedAuthenticationCarriesTheUnauthorizedIdentity()
        {
            Ox.Sys.OxSecurity.OxPrincipal.IAuthenticationStatus status = WSIdentityHelper.NotAuthorizedAuthenticationStatus("refused", null);
            Assert.Equal(AuthenticationStatusCode.Unauthorized, status.Status);
            Assert.True(status.IsError);
            Assert.Equal(-1, status.Identity.AccountId);
            Assert.Null(WSIdentityHelper.GetWSDataContext(status.Identity));
        }
    }
}
