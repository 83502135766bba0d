/*
 * Packages two OCR-produced sheet images, one for the number and one for the name, into a
 * gzip-compressed JSON request for COM callers. CreateAutoNameJsonContent reads both files and
 * Base64-encodes them into a SheetInfoRequest tagged as .jpg and not confidential. It then passes
 * that object to Compress, which serializes it with Newtonsoft.Json, encodes it as UTF-8 and gzips
 * the bytes. Decompress reverses only the gzip and UTF-8 steps, returning the text, or null on
 * failure.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Net.Http;
using System.Runtime.InteropServices;
using System.Text;

namespace EvnoNex
{
    /// <summary>
    /// Newtonsoft.Json writes these property names as the JSON keys, so renaming one changes the
    /// payload.
    /// </summary>
    public class SheetInfoRequest
    {
        public string NameImageFormat { get; set; }
        public string NameImage { get; set; }
        public string NumberImageFormat { get; set; }
        public string NumberImage { get; set; } // Base64(JPEG sheet ImageData)
        public bool Confidential { get; set; }
    }

    /// <summary>
    /// IDispatch makes the interface late-bound, so COM script clients call its members by name.
    /// </summary>
    [Guid("2D8DD227-5D35-3EBD-8185-2A3FEC109434")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComVisible(true)]
    public interface IAutoNameContent
    {
        CAutoNameResults CreateAutoNameJsonContent(string sheetFileNumber, string sheetFileName);
        byte[] Compress(SheetInfoRequest obj);
        string Decompress(byte[] compressedData);
    }

    [Guid("B6C1CF9D-6817-303E-9714-69381D8509FF")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class ProcessAutoName : IAutoNameContent
    {
        // sheetFileNumber and sheetFileName, Here we we receive the full path sheet file names that have been delivered by OCR after cleaning
        public CAutoNameResults CreateAutoNameJsonContent(string sheetFileNumber, string sheetFileName)
        {
            CAutoNameResults results = new CAutoNameResults();

            try
            {
                // A missing or unreadable file throws here and ends in the catch as Error. Base64
                // grows the data by a third, so a 3000-byte image becomes 4000 characters.
                var imageNumberString = Convert.ToBase64String(File.ReadAllBytes(sheetFileNumber));
                var imageNameString = Convert.ToBase64String(File.ReadAllBytes(sheetFileName));

                var requestSheetInfo = new SheetInfoRequest
                {
                    NameImage = imageNameString,
                    NameImageFormat = ".jpg",
                    NumberImage = imageNumberString,
                    NumberImageFormat = ".jpg",
                    Confidential = false
                };

                // OK is set before compressing; if Compress throws, the catch replaces it with
                // Error and clears the payload and size.
                results.result = CCResult.OK;

                results.compressedRequest = Compress(requestSheetInfo);
                results.compressedRequestSize = results.compressedRequest.Length;
                results.strError = "";

                return results;
            }
            catch (Exception ex)
            {
                results.result = CCResult.Error;
                results.compressedRequest = null;
                results.compressedRequestSize = 0;
                results.strError = ex.Message;

                // Appends the inner message after a space so a wrapped cause stays visible in
                // strError.
                if (ex.InnerException != null)
                {
                    results.strError += " " + ex.InnerException.Message;
                }

                return results;
            }
        }

        public byte[] Compress(SheetInfoRequest obj)
        {
            MemoryStream outStream = new MemoryStream();

            var json = JsonConvert.SerializeObject(obj);

            using (var sourceStream = new MemoryStream(Encoding.UTF8.GetBytes(json)))
            {
                // The GZipStream is disposed before ToArray so the gzip trailer gets written;
                // disposing it also closes outStream, whose buffer ToArray can still read.
                using (var zipStream = new GZipStream(outStream, CompressionMode.Compress))
                {
                    sourceStream.CopyTo(zipStream);
                }
            }

            return outStream.ToArray();
        }

        // This is intended to decompress a response
        public string Decompress(byte[] compressedData)
        {
            // Any failure, such as data that is not gzip or a null array, is written to the
            // console and returned as null, so callers test for null rather than catching an
            // exception.
            try
            {
                using (MemoryStream compressedStream = new MemoryStream(compressedData))
                {
                    using (MemoryStream decompressedStream = new MemoryStream())
                    {
                        using (GZipStream gzipStream = new GZipStream(compressedStream, CompressionMode.Decompress))
                        {
                            gzipStream.CopyTo(decompressedStream);

                            byte[] decompressedData = decompressedStream.ToArray();

                            return Encoding.UTF8.GetString(decompressedData);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error: " + ex.Message);
                return null;
            }
        }
    }
}
