/*
 * Renders each page of a PDF into a multi-page TIFF, then runs a chain of batch scripts from a
 * working directory to build box, tr, unicharset, MF, CN and final traineddata files. Pages are
 * drawn with the shared rotation applied for the moment of rendering. Page 1 is written through
 * GDI+ and every later page is appended with LibTiff. The static trFileList links the steps:
 * CreateTRFile adds to it and the MF and CN steps pass it on, so every CreateTRFile call must come
 * before those steps. Each script runs without a window and blocks the caller until it exits.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using pdftron.PDF;
using pdftron.Filters;
using BitMiracle.LibTiff.Classic;
namespace TrainableOCR
{
    class TrainableOCRHelper
    {
        #region Generate image files from PDF
        /// <summary>
        /// Rotation applied to every page while it is drawn; set it before GenerateImageFile, since
        /// each page gets its own rotation back after rendering.
        /// </summary>
        public static Page.Rotate rotation;
        /// <summary>
        /// Returns the bitmap written as frame 1, and the TIFF file holds one frame per page in
        /// page order. A document with no pages leaves pageImages empty, so pageImages[0] throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public static Bitmap GenerateImageFile(PDFDoc doc, string outputFileName)
        {
            List<Bitmap> pageImages = new List<Bitmap>();
            // Passed by reference to GetBitmap, so later pages use whatever value that call leaves
            // here.
            int dpiToUse = 300;
            doc.InitSecurityHandler();
            int pageCount = doc.GetPageCount();
            for (int pageNumber = 1; pageNumber <= pageCount; pageNumber++)
            {
                PDFDraw renderer = new PDFDraw();
                // Keeps the page's own rotation so it can be put back after rendering with the
                // shared one.
                var PageRotatio = doc.GetPage(pageNumber).GetRotation();
                doc.GetPage(pageNumber).SetRotation(rotation);
                // The document lock is held only around the draw call for this page.
                doc.Lock();
                pageImages.Add(DrawingView.GetBitmap(doc, doc.GetPage(pageNumber), true, true, ref dpiToUse));
                doc.Unlock();
                doc.GetPage(pageNumber).SetRotation(PageRotatio);
            }

            Encoder enc = Encoder.SaveFlag;
            // First throws InvalidOperationException if no installed encoder reports the TIFF MIME
            // type.
            ImageCodecInfo Params = ImageCodecInfo.GetImageEncoders().First(i => i.MimeType == "image/tiff");

            EncoderParameters EncoderParams = new EncoderParameters(1);
            // MultiFrame on the first Save starts a TIFF that can hold further frames.
            EncoderParams.Param[0] = new EncoderParameter(enc, (long)EncoderValue.MultiFrame);
            // Page 1 is copied into a 32bpp ARGB bitmap of the same size, and that bitmap is both
            // saved and returned.
            Bitmap outputTiffImage = new Bitmap(pageImages[0].Width, pageImages[0].Height, PixelFormat.Format32bppArgb);
            using (Graphics gr = Graphics.FromImage(outputTiffImage))
            {
                gr.DrawImage(pageImages[0], new Rectangle(0, 0, outputTiffImage.Width, outputTiffImage.Height));
            }
            // Creates or overwrites outputFileName with page 1 as its only frame.
            outputTiffImage.Save(outputFileName, Params, EncoderParams);
            EncoderParams.Param[0] = new EncoderParameter(enc, (long)EncoderValue.FrameDimensionPage);
            // Starts at index 1 because page 1 is already in the file.
            for (int i = 1; i < pageImages.Count; i++)
            {
                Bitmap temPageImage = new Bitmap(pageImages[i].Width, pageImages[i].Height, PixelFormat.Format32bppArgb);
                using (Graphics gr = Graphics.FromImage(temPageImage))
                {
                    gr.DrawImage(pageImages[i], new Rectangle(0, 0, temPageImage.Width, temPageImage.Height));
                }

                // Each frame is appended in page order, so frame i of the TIFF is PDF page i + 1.
                // Mono's Bitmap.SaveAdd is not implemented, so LibTiff appends the frame and closes the file.
                AppendTiffFrame(outputFileName, pageImages[i]);
            }

            return outputTiffImage;
        }

        /// <summary>
        /// Adds one frame as a new image directory at the end of an existing TIFF, opened in append
        /// mode. LockBits with Format24bppRgb converts any source format to 3 bytes per pixel. Each
        /// row copies only Width*3 bytes from Scan0 + y*Stride, because GDI+ rounds Stride up to a
        /// multiple of 4: a 101-pixel row is 303 bytes but its stride is 304.
        /// </summary>
        static void AppendTiffFrame(string fileName, Bitmap frame)
        {
            using (Tiff tif = Tiff.Open(fileName, "a"))
            {
                BitmapData data = frame.LockBits(new Rectangle(0, 0, frame.Width, frame.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
                tif.SetField(TiffTag.IMAGEWIDTH, frame.Width);
                tif.SetField(TiffTag.IMAGELENGTH, frame.Height);
                tif.SetField(TiffTag.BITSPERSAMPLE, 8);
                tif.SetField(TiffTag.SAMPLESPERPIXEL, 3);
                tif.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB);
                tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                // Frame pixels are stored LZW-compressed as 8-bit contiguous RGB.
                tif.SetField(TiffTag.COMPRESSION, Compression.LZW);
                byte[] row = new byte[frame.Width * 3];
                for (int y = 0; y < frame.Height; y++)
                {
                    System.Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length);
                    for (int x = 0; x < row.Length; x += 3)
                    {
                        // GDI+ keeps pixels as BGR, TIFF as RGB.
                        byte b = row[x]; row[x] = row[x + 2]; row[x + 2] = b;
                    }
                    tif.WriteScanline(row, y);
                }
                // Bits are released before the using block disposes the Tiff, which writes the
                // directory and closes the file.
                frame.UnlockBits(data);
            }
        }

        #endregion

        #region Create box and tr files
        /// <summary>
        /// Runs CreateBoxFile.bat from directoryName with the three values quoted as arguments. It
        /// waits for exit but does not check the exit code.
        /// </summary>
        public static void CreateBOXFile(string directoryName, string FinalSampleImageFile, string boxFileName)
        {
            ProcessStartInfo processStartInfo = new ProcessStartInfo(Path.Combine(directoryName, "CreateBoxFile.bat"));
            processStartInfo.CreateNoWindow = true;
            processStartInfo.UseShellExecute = false;
            processStartInfo.Arguments = String.Format("\"{0}\" \"{1}\" \"{2}\" ", directoryName, FinalSampleImageFile, boxFileName);

            using (var process = Process.Start(processStartInfo))
            {
                process.WaitForExit();
            }
        }

        /// <summary>
        /// Runs CreateTrFile.bat like CreateBOXFile but returns the script's exit code. For
        /// sample1.tif it records "sample1.box.tr" in trFileList.
        /// </summary>
        public static int CreateTRFile(string directoryName, string FinalSampleImageFile, string boxFileName)
        {
            ProcessStartInfo processStartInfo = new ProcessStartInfo(Path.Combine(directoryName, "CreateTrFile.bat"));
            processStartInfo.CreateNoWindow = true;
            processStartInfo.UseShellExecute = false;
            processStartInfo.Arguments = String.Format("\"{0}\" \"{1}\" \"{2}\" ", directoryName, FinalSampleImageFile, boxFileName);
            int ExitCode;
            using (var process = Process.Start(processStartInfo))
            {
                process.WaitForExit();
                ExitCode = process.ExitCode;
            }
            // Recorded whatever the exit code, so a failed run still puts its name in the list the
            // MF and CN steps use.
            trFileList.Add(Path.GetFileNameWithoutExtension(FinalSampleImageFile) + ".box.tr");
            return ExitCode;
        }

        /// <summary>
        /// Passes source and target names to RenameFiles.bat, and waits for it to finish.
        /// </summary>
        public static void RenameIntermediateFiles(string directoryName, string sourceFileName, string targetFileName)
        {
            ProcessStartInfo processStartInfo = new ProcessStartInfo(Path.Combine(directoryName, "RenameFiles.bat"));
            processStartInfo.CreateNoWindow = true;
            processStartInfo.UseShellExecute = false;
            processStartInfo.Arguments = String.Format("\"{0}\" \"{1}\" \"{2}\"", directoryName, sourceFileName, targetFileName);
            using (var process = Process.Start(processStartInfo))
            {
                process.WaitForExit();
            }
        }
        #endregion

        #region Create intermedite MF and CN files
        /// <summary>
        /// Names are joined unquoted, each followed by a space. For ["a.box", "b.box"] the
        /// arguments are "dir" a.box b.box, so a name containing a space reaches the script as two
        /// arguments.
        /// </summary>
        public static void CreateUniCharsetFile(string directoryName, List<string> boxFilesNames)
        {
            string argument = "";
            for (int i = 0; i < boxFilesNames.Count; i++)
            {
                argument += boxFilesNames[i] + " ";
            }
            ProcessStartInfo processStratInfo = new ProcessStartInfo(Path.Combine(directoryName, "CreateUnicharsetFile.bat"));
            processStratInfo.UseShellExecute = false;
            processStratInfo.CreateNoWindow = true;
            processStratInfo.Arguments = "\"" + directoryName + "\" " + argument;
            using (var process = Process.Start(processStratInfo))
            {
                process.WaitForExit();
            }
        }

        public static void CreateMFTrainingFiles(string directoryName)
        {
            string argument = "";
            // Reads the shared trFileList, so only the script receives only the directory when
            // CreateTRFile has not run.
            for (int i = 0; i < trFileList.Count; i++)
            {
                argument += trFileList[i] + " ";
            }
            ProcessStartInfo processStratInfo = new ProcessStartInfo(Path.Combine(directoryName, "CreateMFTrainingFiles.bat"));
            processStratInfo.UseShellExecute = false;
            processStratInfo.CreateNoWindow = true;
            processStratInfo.Arguments = "\"" + directoryName + "\" " + argument;
            using (var process = Process.Start(processStratInfo))
            {
                process.WaitForExit();
            }
        }

        /// <summary>
        /// Uses the same shared list and argument layout as CreateMFTrainingFiles.
        /// </summary>
        public static void CreateCNTrainingFiles(string directoryName)
        {
            string argument = "";
            for (int i = 0; i < trFileList.Count; i++)
            {
                argument += trFileList[i] + " ";
            }
            ProcessStartInfo processStratInfo = new ProcessStartInfo(Path.Combine(directoryName, "CreateCNTrainingFiles.bat"));
            processStratInfo.UseShellExecute = false;
            processStratInfo.CreateNoWindow = true;
            processStratInfo.Arguments = "\"" + directoryName + "\" " + argument;
            using (var process = Process.Start(processStratInfo))
            {
                process.WaitForExit();
            }
        }
        #endregion

        #region Generate the .traineddata file
        /// <summary>
        /// The script gets only the quoted directory, so it works only on files the earlier steps
        /// left there.
        /// </summary>
        public static void CombineAllFilesToGenerateFinalTraineddataFile(string directoryName)
        {
            ProcessStartInfo processStartInfo = new ProcessStartInfo(Path.Combine(directoryName, "CombineFiles.bat"));
            processStartInfo.UseShellExecute = false;
            processStartInfo.CreateNoWindow = true;
            processStartInfo.Arguments = string.Format("\"{0}\"", directoryName);
            using (var process = Process.Start(processStartInfo))
            {
                process.WaitForExit();
            }
        }
        #endregion

        #region Clean Temp Files
        /// <summary>
        /// Passes the directory and one file name, quoted, to RemoveTemporaryFiles.bat, and waits
        /// for it to finish.
        /// </summary>
        public static void RemoveIntermediateFiles(string directoryName, string fileName)
        {
            ProcessStartInfo processinfo = new ProcessStartInfo(Path.Combine(directoryName, "RemoveTemporaryFiles.bat"));
            processinfo.UseShellExecute = false;
            processinfo.CreateNoWindow = true;
            processinfo.Arguments = string.Format("\"{0}\" \"{1}\"", directoryName, fileName);
            using (var process = Process.Start(processinfo))
            {
                process.WaitForExit();
            }
        }
        #endregion

        /// <summary>
        /// Static and never cleared in this class, so names pile up across all CreateTRFile calls
        /// in the process.
        /// </summary>
        public static List<string> trFileList = new List<string>();
    }
}
