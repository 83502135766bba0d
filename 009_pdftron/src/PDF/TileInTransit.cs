/*
 * Carries one rendered page tile from the unmanaged renderer toward the WPF view. It holds the
 * source buffer address and size, page and position data, zoom dimensions, the target canvas, a
 * sequence number and a tile type, plus slots for a WriteableBitmap and source and destination
 * buffer pointers. The constructor fills in the transfer data and marks the tile valid, but leaves
 * the bitmap and pointers unset.
 */
using System;
using System.Windows.Media.Imaging;

namespace pdftron.PDF
{
    public class TileInTransit
    {
        #region Member Variables
        public long Bufaddr;
        public uint Width;
        public uint Height;
        public uint Stride;
        public uint PageNum;
        public ulong XPageLoc;
        public ulong YPageLoc;
        public uint TileID;
        public ulong XInPage;
        public ulong YInPage;

        public uint ZoomedPageWidth;
        public uint ZoomedPageHeight;
        public int CanvasID;
        public int SequenceNumber;
        public bool IsValid;
        public bool TilesRemaining;
        public int TileType;

        public WriteableBitmap Bitmap;

        public IntPtr SrcBuf;
        public IntPtr DstBuf;
        #endregion

        /// <summary>
        /// Byte count at four bytes per pixel, computed from Width and Height only; for example,
        /// 256 x 256 gives 262144.
        /// </summary>
        public uint Size()
        {
            return (Height * Width * 4);
        }

        public TileInTransit(long bufaddr, uint width, uint height, uint page_num,
            ulong x_page_loc, ulong y_page_loc, uint zoomed_page_width, 
            uint zoomed_page_height, uint tile_id, uint x_in_page,
            uint y_in_page, int canvas_id, int sequenceNumber, int tilesRemaining,
            int tile_type)
        {
            this.Bufaddr = bufaddr;
            this.Width = width;
            this.Height = height;
            this.PageNum = page_num;
            this.XPageLoc = x_page_loc;
            this.YPageLoc = y_page_loc;
            this.ZoomedPageWidth = zoomed_page_width;
            this.ZoomedPageHeight = zoomed_page_height;
            this.TileID = tile_id;
            this.XInPage = x_in_page;
            this.YInPage = y_in_page;
            this.CanvasID = canvas_id;
            this.SequenceNumber = sequenceNumber;
            // Only whether any tiles remain is kept: 3 becomes true, while 0 or a negative count
            // becomes false.
            this.TilesRemaining = (tilesRemaining > 0);
            this.IsValid = true;
            this.TileType = tile_type;
        }
    }
}
