// Stand-in for the drive sync client's COM class: its synced folder is <Documents>/3DDrive/<tenant>, where the
// files of a document with physical id X lie in the sub-folder X. There is no COM here, so the document it hands
// out answers a cast to any interface with the drive document's interface id, as a COM object would.
using System;
using System.IO;
using System.Linq;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace SWX3DDriveService
{
    public interface IDSDrive
    {
        void Init(string parameters);
        void GetDocumentFromPhysicalId(string physicalId, out object document);
        void GetRootPath(out string rootPath);
    }

    public class DSDrive : IDSDrive
    {
        string m_Tenant = "";

        /// <summary>Takes the client's command line: -MyAppsURL=... -tenant=... -3DRegistryURL=...</summary>
        public void Init(string parameters)
        {
            string tenant = parameters.Split(' ').FirstOrDefault(p => p.StartsWith("-tenant="));
            m_Tenant = tenant == null ? "" : tenant.Substring("-tenant=".Length);
        }

        public void GetRootPath(out string rootPath)
        {
            rootPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "3DDrive", m_Tenant);
        }

        /// <summary>The first file in the id's folder, or null when the drive holds no file of that id.</summary>
        public void GetDocumentFromPhysicalId(string physicalId, out object document)
        {
            string root;
            GetRootPath(out root);
            string folder = Path.Combine(root, physicalId);
            string file = Directory.Exists(folder) ? Directory.GetFiles(folder).OrderBy(f => f).FirstOrDefault() : null;
            document = file == null ? null : new Document(physicalId + "/" + Path.GetFileName(file)).GetTransparentProxy();
        }

        /// <summary>A drive document: GetRelativePath gives its path below the drive root.</summary>
        class Document : RealProxy, IRemotingTypeInfo
        {
            static readonly Guid s_IID = new Guid("F72430FF-7384-4BA6-B5F9-C8C34026F1CC");
            readonly string m_RelativePath;

            public Document(string relativePath) : base(typeof(MarshalByRefObject))
            {
                m_RelativePath = relativePath;
            }

            public string TypeName { get; set; }

            public bool CanCastTo(Type fromType, object o)
            {
                return fromType.GUID == s_IID;
            }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                if (call.MethodName != "GetRelativePath")
                    return new ReturnMessage(new NotSupportedException(call.MethodName), call);
                return new ReturnMessage(0, new object[] { m_RelativePath }, 1, call.LogicalCallContext, call);
            }
        }
    }
}
