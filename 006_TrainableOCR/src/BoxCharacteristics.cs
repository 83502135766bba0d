using System;
using pdftron.PDF;
using System.Drawing;
using cv = pdftron.PDF.Convert;

namespace TrainableOCR
{
    /// <summary>
    /// Snapshot of one marked box on a page: its source document, page, rectangle in PDF user-space
    /// units, cropped image, recognized text and the page rotation when it was captured.
    /// </summary>
    public class BoxCharacteristics
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="BoxCharacteristics"/> class.
        /// </summary>
        /// <param name="doc">The doc.</param>
        /// <param name="pageNum">The page num.</param>
        /// <param name="image">The image.</param>
        /// <param name="annot">The annot.</param>
        /// <param name="val">The val.</param>
        /// <param name="pageRotationInfo">The page rotation info.</param>
        public BoxCharacteristics(PDFDoc doc, int pageNum, Bitmap image, Annot annot, string val, Page.Rotate pageRotationInfo)
        {
            // The live PDFDoc is kept so boxes can later be matched to a document by reference, as
            // RemoveCurrentDrawing does when it finds every box of the drawing being closed.
            DocumentObject = doc;
            DocumentName = System.IO.Path.GetFileName(doc.GetFileName());
            PageNumber = pageNum;
            // Coordinates are taken once from the annotation's rectangle and rounded to whole
            // units; moving the annotation afterwards does not update them.
            Left = System.Convert.ToInt32(annot.GetRect().x1);
            Top = System.Convert.ToInt32(annot.GetRect().y1);
            Right = System.Convert.ToInt32(annot.GetRect().x2);
            Bottom = System.Convert.ToInt32(annot.GetRect().y2);
            // Height and Width come from the rectangle itself, so they stay positive even when
            // x1/x2 or y1/y2 are stored in reverse order.
            Height = System.Convert.ToInt32(annot.GetRect().Height());
            Width = System.Convert.ToInt32(annot.GetRect().Width());
            Img = image;
            Annotation = annot;
            Value = val;
            PageRotation = pageRotationInfo;
        }
        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        /// <value>The name.</value>
        public string DocumentName { get; set; }
        /// <summary>
        /// Gets or sets the page number.
        /// </summary>
        /// <value>The page number.</value>
        public int PageNumber { get; set; }
        /// <summary>
        /// Gets or sets the left.
        /// </summary>
        /// <value>The left.</value>
        public int Left { get; set; }
        /// <summary>
        /// Gets or sets the bottom.
        /// </summary>
        /// <value>The bottom.</value>
        public int Bottom { get; set; }
        /// <summary>
        /// Gets or sets the right.
        /// </summary>
        /// <value>The right.</value>
        public int Right { get; set; }
        /// <summary>
        /// Gets or sets the top.
        /// </summary>
        /// <value>The top.</value>
        public int Top { get; set; }
        /// <summary>
        /// Gets or sets the height.
        /// </summary>
        /// <value>The height.</value>
        public int Height { get; set; }
        /// <summary>
        /// Gets or sets the width.
        /// </summary>
        /// <value>The width.</value>
        public int Width { get; set; }
        /// <summary>
        /// Gets or sets the img.
        /// </summary>
        /// <value>The img.</value>
        public Bitmap Img { get; set; }
        /// <summary>
        /// Gets or sets the document.
        /// </summary>
        /// <value>The document.</value>
        public PDFDoc DocumentObject { get; set; }
        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        /// <value>The value.</value>
        public string Value { get; set; }
        /// <summary>
        /// Gets or sets the annotation.
        /// </summary>
        /// <value>The annotation.</value>
        public Annot Annotation { get; set; }
        /// <summary>
        /// Gets or sets the page rotation.
        /// </summary>
        /// <value>The page rotation.</value>
        public Page.Rotate PageRotation { get; set; }
    }
}
