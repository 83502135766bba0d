// Stand-in for Aspose.Pdf's signatures: a PKCS#7 detached signature made with BouncyCastle.Cryptography from a PKCS#12 certificate file.
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Org.BouncyCastle.Cms;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Utilities.Collections;
using Org.BouncyCastle.X509;
using PdfSharp.Pdf.Signatures;

namespace Aspose.Pdf.Forms
{
    public abstract class Signature
    {
        public string Reason { get; set; }

        public string Location { get; set; }

        public DateTime Date { get; set; }

        internal abstract IDigitalSigner Signer { get; }
    }

    public class PKCS7Detached : Signature
    {
        readonly AsymmetricKeyParameter _key;
        readonly X509Certificate[] _chain;

        /// <summary>
        /// Reads the key and its certificate chain from a PKCS#12 (.pfx) stream.
        /// </summary>
        public PKCS7Detached(Stream pfx, string password)
        {
            var store = new Pkcs12StoreBuilder().Build();
            store.Load(pfx, (password ?? "").ToCharArray());
            var alias = store.Aliases.FirstOrDefault(store.IsKeyEntry);
            if (alias == null)
                throw new ArgumentException("The certificate file holds no private key.");
            _key = store.GetKey(alias).Key;
            _chain = store.GetCertificateChain(alias).Select(entry => entry.Certificate).ToArray();
        }

        internal override IDigitalSigner Signer
        {
            get { return new CmsSigner(_key, _chain); }
        }

        /// <summary>
        /// Signs the byte ranges that PDFsharp hands over with SHA-256, the data left out of the signature.
        /// </summary>
        class CmsSigner : IDigitalSigner
        {
            readonly AsymmetricKeyParameter _key;
            readonly X509Certificate[] _chain;

            internal CmsSigner(AsymmetricKeyParameter key, X509Certificate[] chain)
            {
                _key = key;
                _chain = chain;
            }

            public string CertificateName
            {
                get { return _chain[0].SubjectDN.ToString(); }
            }

            public Task<int> GetSignatureSizeAsync()
            {
                return Task.FromResult(8192);
            }

            public Task<byte[]> GetSignatureAsync(Stream stream)
            {
                // PDFsharp's ranged stream cannot seek: it is set to its start and read in plain blocks.
                stream.Position = 0;
                var data = new MemoryStream();
                var buffer = new byte[81920];
                int read;
                while ((read = stream.Read(buffer, 0, buffer.Length)) > 0)
                    data.Write(buffer, 0, read);
                var generator = new CmsSignedDataGenerator();
                generator.AddSigner(_key, _chain[0], CmsSignedGenerator.DigestSha256);
                generator.AddCertificates(CollectionUtilities.CreateStore(_chain));
                return Task.FromResult(generator.Generate(new CmsProcessableByteArray(data.ToArray()), false).GetEncoded("DER"));
            }
        }
    }
}
