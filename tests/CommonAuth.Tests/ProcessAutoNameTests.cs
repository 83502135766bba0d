/*
 * Checks that ProcessAutoName reads the number and name images from their paths and packs them as
 * Base64 into a JSON request, which it compresses. Decompress must give that JSON back. A file
 * that cannot be read comes back as an Error result with a message and no request, not as an
 * exception.
 */
using EvnoNex;
using Newtonsoft.Json;
using System;
using System.IO;
using Xunit;

namespace CommonAuth.Tests
{
    public class ProcessAutoNameTests
    {
        [Fact]
        public void PacksBothImagesAsGzippedJson()
        {
            string number = Path.GetTempFileName(), name = Path.GetTempFileName();
            File.WriteAllBytes(number, new byte[] { 1, 2, 3 });
            File.WriteAllBytes(name, new byte[] { 4, 5 });
            var autoName = new ProcessAutoName();

            CAutoNameResults results = autoName.CreateAutoNameJsonContent(number, name);

            Assert.Equal(CCResult.OK, results.result);
            // compressedRequestSize must equal the length of the byte array.
            Assert.Equal(results.compressedRequest.Length, results.compressedRequestSize);
            var request = JsonConvert.DeserializeObject<SheetInfoRequest>(autoName.Decompress(results.compressedRequest));
            Assert.Equal(Convert.ToBase64String(new byte[] { 1, 2, 3 }), request.NumberImage);
            Assert.Equal(Convert.ToBase64String(new byte[] { 4, 5 }), request.NameImage);
        }

        [Fact]
        public void MissingFileAndBadInputAreReported()
        {
            var autoName = new ProcessAutoName();

            CAutoNameResults results = autoName.CreateAutoNameJsonContent("/no/such/number.jpg", "/no/such/name.jpg");

            Assert.Equal(CCResult.Error, results.result);
            Assert.Contains("number.jpg", results.strError);
            Assert.Null(results.compressedRequest);
            // Bytes that are not a valid compressed stream give null rather than an exception.
            Assert.Null(autoName.Decompress(new byte[] { 1, 2, 3 }));
        }
    }
}
