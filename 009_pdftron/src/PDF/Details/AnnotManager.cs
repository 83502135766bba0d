/*
 * Keeps the managed-side set of annotation tiles for a PDFViewWPF and applies operations from the
 * unmanaged renderer to it. HandleAnnotOperation is the entry point: it drops stale operations
 * through a per-annotation sequence check, then removes, resizes, reindexes or creates tiles, and
 * sends resize and reindex work and each tile's Draw call to the view's dispatcher. Every read or
 * change of the tile list and of the sequence table goes through one shared mutex, while a second
 * mutex lets only one incoming operation be processed at a time. TilingPage holds the canvases a
 * page is drawn into, and a multiply-blend pixel shader is loaded from embedded resources at
 * construction.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using System.Threading;
using System.Windows;
using System.IO;
using System.Diagnostics;
using System.Resources;
using System.Reflection;
using System.Windows.Controls;
using System.Windows.Media.Effects;
using System.Windows.Threading;
using pdftron.PDF.Annots;

namespace pdftron.PDF.Details
{
    public class AnnotManager : IDisposable
    {
        public AnnotManager(PDFViewWPF owner)
	    {
		    parent = owner;
		    // Both mutexes start unowned. A .NET Mutex can be acquired again by the thread that
		    // already owns it, and the nested WaitOne calls further down depend on that.
		    mAnnotTileSync = new Mutex(false);
		    mIncomingOperationSequencer = new Mutex(false);
		    mAnnotTiles = new List<AnnotTile>();
		    // Maps "page_annotIndex" keys to the highest sequence number accepted so far;
		    // CheckAnnotSequence reads and updates it.
		    mLastActions = new Dictionary<String,UInt32>();
		    mShaderInitialized = false;

		    // The shader is loaded before the support flag is set, so multiply blending starts out
		    // reported as supported exactly when the shader resource loaded without error.
		    this.InitShader();
		    mIsMultiplyBlendSupported = mShaderInitialized;
	    }

	    private void ReleaseAnnotTiles()
	    {
		    // empty all the tiles.
		    mAnnotTileSync.WaitOne();
		    mAnnotTiles.Clear();
		    // After this the list is null, so the manager must not be used for tile operations
		    // once Dispose has run.
		    mAnnotTiles = null;
		    mAnnotTileSync.ReleaseMutex();
	    }

	    public PDFViewWPF Parent
	    {
		    get
		    { 
			    return parent;
		    }
	    }

        public bool IsMultiplyBlendingSupported
        {
            get { return mIsMultiplyBlendSupported; }
            set { mIsMultiplyBlendSupported = value; }
        }

        //method checks to see if a preDeleted annot has been attached to a page, removes from page if true
        public void RemoveAnnotsFromTilingPage(UInt32 pageNum)
        {
            mAnnotTileSync.WaitOne();
            try
            {
            AnnotTile tile;
            // The tiling page is looked up once. Matching tiles are only taken off its
            // AnnotationHost and stay in mAnnotTiles, so AttachAllAnnots can later bring them
            // back.
            TilingPage parentTilingPage = parent.GetTilingPage(pageNum); 
            
            for (IEnumerator<AnnotTile> e = mAnnotTiles.GetEnumerator(); e.MoveNext(); )
            {
                tile = e.Current;
                if (tile.PageNum == pageNum)
                {
                    // The Contains check makes Remove run only for visuals that are currently
                    // children of this host.
                    if (parentTilingPage.AnnotationHost.Children.Contains(tile.VisualElement))
                        parentTilingPage.AnnotationHost.Children.Remove(tile.VisualElement);
                }
            }                            
            }
            finally
            {
                mAnnotTileSync.ReleaseMutex();
            }
        }

        // Event that's fired every time an operation arrives over the unmanaged/managed
        // bridge.
        public unsafe void HandleAnnotOperation(int operation_type, SByte* buffer, UInt32 width,
            UInt32 height, UInt32 stride, UInt32 page_num, UInt32 annot_index, void* annot_key, 
            long x_in_page, long y_in_page, int x_offset, int y_offset, int remaining_tiles, int sequence_number)
        {
            // First, we check if we're too late. If so, we fail.
            if (!this.CheckAnnotSequence(page_num, annot_index, (UInt32)sequence_number))
                return;

            // We don't want more than one instance of this bad boy executing at once. It
            // could be nasty.
            mIncomingOperationSequencer.WaitOne();
            // The stale-operation check runs before the sequencer mutex is taken, so a late
            // operation returns without waiting. Inside, exactly one branch runs per operation
            // type, and any unmatched type with a non-zero page number is treated as new bitmap
            // data for a tile.
            try
            {
                // Resize is queued with BeginInvoke and returns at once, while reindex uses Invoke
                // and blocks until the dispatcher has run it; for reindex the width argument is
                // passed on as the new index. Exceptions from any branch are only written to debug
                // output, and the outer finally still releases the sequencer mutex.
                try
                {
                    // Page clearance
                    if (operation_type == (int)AnnotUpdateInfo.e_remove_all_annots)
                        this.RemoveAllAnnotTiles((UInt32)sequence_number);
                    else if (operation_type == (int)AnnotUpdateInfo.e_resize)
                        this.parent.Dispatcher.BeginInvoke(new ResizeAnnotTileDelegate(ResizeAnnotTile), System.Windows.Threading.DispatcherPriority.Normal, x_in_page, y_in_page, width, height, x_offset, y_offset, page_num, annot_index, (UInt32)sequence_number); // context switch to UI thread
                    else if (operation_type == (int)AnnotUpdateInfo.e_remove)
                        this.RemoveAnnotTile(page_num, annot_index, (UInt32)sequence_number);
                    else if (operation_type == (int)AnnotUpdateInfo.e_vector_update)
                    {
                        // Nothing to do for this operation.
                    }
                    else if (operation_type == (int)AnnotUpdateInfo.e_reindex)
                        this.parent.Dispatcher.Invoke(new AnnotReindexDelegate(this.ReIndexAnnot), System.Windows.Threading.DispatcherPriority.Normal, page_num, annot_index, width, (UInt32)sequence_number);
                    else if (page_num > 0)
                    {
                        // The new tile gets a reference to this manager and shares mAnnotTileSync.
                        // An operation for page 0 never creates a tile.
                        AnnotTile tileInfo = new AnnotTile(width, height, stride, page_num, annot_index, annot_key, x_offset, y_offset, x_in_page, y_in_page, remaining_tiles, this, mAnnotTileSync);
                        // CreateAnnotTileBuf runs here on the calling thread: it stores the pixel
                        // data itself and queues only the Draw call onto the dispatcher.
                        this.CreateAnnotTileBuf(buffer, operation_type, tileInfo, (UInt32)remaining_tiles, (UInt32)sequence_number);// actual buffer will be created in the UI thread
                    }                        
                }
                catch (Exception e)
                {
                    Debug.WriteLine("Error in AnnotManager.HandleAnnotOperation call");
                    Debug.WriteLine(e.Message);
                    Debug.WriteLine(e.StackTrace);
                } 
            }
            finally
            {
                mIncomingOperationSequencer.ReleaseMutex();
            }
        }

        public void AttachAllAnnots(UInt32 pageNum)
        {
            try
            {
                // Off the dispatcher thread, the method queues itself again with BeginInvoke and
                // returns, so the attach always happens on the view's dispatcher thread.
                if (parent.Dispatcher.CheckAccess())
                {    
                    mAnnotTileSync.WaitOne();
                    
                    try
                    {
                    AnnotTile tileInfo;
                    
                    TilingPage parentTilingPage = parent.GetTilingPage(pageNum);
                    for (IEnumerator<AnnotTile> e = mAnnotTiles.GetEnumerator(); e.MoveNext(); )
                    {
                        tileInfo = e.Current;
                        // Tiles are matched against the tiling page's own PageNumber, and every
                        // matching tile in the list is attached.
                        if (tileInfo.PageNum == parentTilingPage.PageNumber)
                            tileInfo.Attach(); 
                    }                    

                    }
                    finally
                    {
                        mAnnotTileSync.ReleaseMutex();
                    }
                }
                else
                {
                    object[] args = {pageNum};
                    parent.Dispatcher.BeginInvoke(new AttachAllAnnotsDelegate(AttachAllAnnots), System.Windows.Threading.DispatcherPriority.Normal, args);
                }
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in AnnotManager.AttachAllAnnots call");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
        }

        #region Annot Manip

        public void DragResize(UInt32 pageNum, UInt32 annotIndex, double width, double height, double xInPage, double yInPage)
        {
            // GetAnnotTile returns null when no tile has this page and index, so DragResize
            // requires that the tile already exists.
            AnnotTile tileInfo = this.GetAnnotTile(pageNum, annotIndex);
            tileInfo.Resize(width, height, xInPage, yInPage);
        }

        #endregion Annot Manip

        #region Multiply Blending Support

        internal PixelShader MultiplyBlendPixelShader
        {
            get
            {
                return mMultiplyBlendShader;
            }
        }

        internal void RedrawIntersectingMultiplyBlendAnnots(System.Windows.Rect rect, UInt32 pageNum)
        {
            // Only multiply-blended tiles on the given page are redrawn, and only if their
            // rectangle from XInPage, YInPage, Width and Height overlaps rect. Example: rect
            // (0,0,100,100) and a 20 x 20 tile at (90,90) overlap, so that tile draws again; a
            // tile at (150,150) does not.
            mAnnotTileSync.WaitOne();

            AnnotTile tileInfo;
            for (IEnumerator<AnnotTile> e = mAnnotTiles.GetEnumerator(); e.MoveNext(); )
            {
                tileInfo = e.Current;
                if (tileInfo.PageNum == pageNum && tileInfo.IsMultiplyBlended)
                {
                    Rect annotRect = new Rect((double)tileInfo.XInPage, (double)tileInfo.YInPage,
                               (double)tileInfo.Width, (double)tileInfo.Height);
                    if (rect.IntersectsWith(annotRect))
                        tileInfo.Draw();
                }
            }

            mAnnotTileSync.ReleaseMutex();
        }

        internal void RefreshMultiplyBlendedAnnots(UInt32 pageNumber)
        {
            // This is the same walk as RedrawIntersectingMultiplyBlendAnnots without the rectangle
            // test, so every multiply-blended tile on the page draws again.
            mAnnotTileSync.WaitOne();

            AnnotTile tileInfo;
            for (IEnumerator<AnnotTile> e = mAnnotTiles.GetEnumerator(); e.MoveNext(); )
            {
                tileInfo = e.Current;
                if (tileInfo.PageNum == pageNumber && tileInfo.IsMultiplyBlended)
                    tileInfo.Draw();
            }

            mAnnotTileSync.ReleaseMutex();
        }

#endregion Multiply Blending Support

#region Internal Annot Handling Methods

        private void InitShader()
        {
            try
            {
                // The flag makes the load run only once. On any failure the flag stays false and
                // the error goes to debug output, which leaves multiply blending reported as
                // unsupported.
                if (!mShaderInitialized)
                {
                    // pixel shader resided in a managed resource file
	    		    Assembly thisAssembly = Assembly.GetExecutingAssembly();
                    // The resource set is named after the executing assembly plus ".Resource". Its
                    // "MultiBlend" entry must be a byte array holding the shader; any other type
                    // makes the cast throw, which the catch handles.
                    ResourceManager rm = new System.Resources.ResourceManager(thisAssembly.GetName().Name + ".Resource", thisAssembly);
	    		    MemoryStream shaderStream = new MemoryStream((Byte[])(rm.GetObject("MultiBlend")));

	    		    mMultiplyBlendShader = new PixelShader();
                    mMultiplyBlendShader.SetStreamSource(shaderStream);
                    mShaderInitialized = true;
                }
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error initializing multiply blending shader");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
        }

        private delegate void VoidDelegate();

        private delegate void AttachAllAnnotsDelegate(UInt32 pageNum);

        // Called from the unmanged thread
        private void AddAnnotTile(AnnotTile tile)
        {
            this.mAnnotTileSync.WaitOne();
            try
            {
                try
                {
                    // The Contains test keeps the same tile object from being listed twice.
                    if (!mAnnotTiles.Contains(tile))
                        mAnnotTiles.Add(tile);
                }
                catch (Exception e)
                {
                    Debug.WriteLine("Error in AnnotManager::AddAnnotTile(AnnotTile^ tile) call");
                    Debug.WriteLine(e.Message);
                    Debug.WriteLine(e.StackTrace);
                }
            }
            finally
            {
                this.mAnnotTileSync.ReleaseMutex();
            }
        }

        // Returns a specified annot tile. This will only ever be called on the managed
        // thread. 
        private AnnotTile GetAnnotTile(UInt32 pageNum, UInt32 annotIndex)
        {
            AnnotTile tileInfo, outTile = null;

            // This is a linear search under the tile mutex. The first tile matching both page
            // number and index is returned, or null when none matches.
            mAnnotTileSync.WaitOne();

            for (IEnumerator<AnnotTile> e = mAnnotTiles.GetEnumerator(); e.MoveNext(); )
            {
                tileInfo = e.Current;
                if (tileInfo.PageNum == pageNum && tileInfo.Index == annotIndex)
                {
                    outTile = tileInfo;
                    break;
                }
            }			

            mAnnotTileSync.ReleaseMutex();
            return outTile;
        }

        // Called on the managed thread.
        private void RemoveAllAnnotTiles(UInt32 sequenceNumber)
        {
            // Remove all annots
            try
            {
                // The mutex is held across the whole loop, and RemoveAnnotTile takes it again on
                // the same thread. Each pass takes the first entry; RemoveAnnotTile already drops
                // it from the list, so the second Remove finds nothing and returns false.
                this.mAnnotTileSync.WaitOne();
                while (mAnnotTiles.Count > 0)
                {
                    AnnotTile firstTile = mAnnotTiles[0];
                    RemoveAnnotTile(firstTile);
                    mAnnotTiles.Remove(firstTile);
                }
                this.mAnnotTileSync.ReleaseMutex();
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in RemoveAllAnnotTiles(unsigned int sync_number)");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }

            // A full garbage collection is forced once the list has been emptied, and also after a
            // logged failure.
            System.GC.Collect();
        }

        private void RemoveAnnotTile(AnnotTile tileToRemove)
        {
            mAnnotTileSync.WaitOne();
            
            try
            {
                try
                {
                    if (tileToRemove != null)
                    {
                        // Even if this tile is invalid, we need to make sure that it's
                        // been removed from the current annot stack so that it loses
                        // its parent for GC.
                        if (tileToRemove.IsAttached)
                            tileToRemove.Detach();

                        // The tile is detached first and then flagged, so the tile object itself
                        // records that it has been removed.
                        tileToRemove.IsRemoved = true;

                        mAnnotTiles.Remove(tileToRemove);
                        tileToRemove = null; 
                    }                   
                }
                catch (Exception e)
                {
                    Debug.WriteLine("Error in removing annotation"); 
                    Debug.WriteLine(e.Message);
                    Debug.WriteLine(e.StackTrace);
                }
            }
            finally
            {
                mAnnotTileSync.ReleaseMutex();
            }
        }

        // Called on the managed thread
        private void RemoveAnnotTile(UInt32 pageNum, UInt32 annotIndex, UInt32 sync_number)
        {
            try
            {
                // GetAnnotTile takes and releases the mutex on its own. The WaitOne below takes it
                // again around the removal, and RemoveAnnotTile nests a further acquisition inside
                // that.
                AnnotTile tileInfo = GetAnnotTile(pageNum, annotIndex);
                if (tileInfo != null)
                {
                    mAnnotTileSync.WaitOne();
                    this.RemoveAnnotTile(tileInfo);
                    mAnnotTileSync.ReleaseMutex();
                }	
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in RemoveAnnotTile(unsigned int pageNum, unsigned int annotIndex, unsigned int sync_number)");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
        }

        private delegate void AnnotationDefaultDelegate(AnnotTile tileInfo);

        // Doesn't get too close to this method, you'll find it quite dated. Creates/resizes
        // a new tile on the managed thread and populates it with the data from the unmanaged
        // thread. If the tile is being resized, the old one gets destroyed here.
        private unsafe void CreateAnnotTileBuf(SByte* buf, int operation_type, AnnotTile tile, UInt32 remainingTiles, UInt32 seq_num)
        {
            // The sequence check is repeated here. Because equal numbers pass, the check
            // HandleAnnotOperation already made for this same operation does not cause a
            // rejection.
            if (!this.CheckAnnotSequence(tile.PageNum, tile.Index, seq_num))
                return;

            try
            {
                AnnotTile myTile = null;

                // When a tile for this page and index already exists, it is reused: the new
                // geometry is copied onto it and the newly built tile is discarded, so list
                // entries stay the same objects across updates.
                AnnotTile test = this.GetAnnotTile(tile.PageNum, tile.Index);
                if (test != null)
                {
                    myTile = test;
                    test.Height = tile.Height;
                    test.Width = tile.Width;
                    test.XInPage = tile.XInPage;
                    test.YInPage = tile.YInPage;
                    test.XOffset = tile.XOffset;
                    test.YOffset = tile.YOffset;
                }
                else
                {
                    myTile = tile;
                    this.AddAnnotTile(tile);
                }

                // Four bytes per pixel are read from the buffer; for example, a 100 x 50 tile
                // copies 20000 bytes.
                myTile.PopulateMemStream(buf, myTile.Width * myTile.Height * 4);
                // The type is reset before operation_type sets it, so an update that is neither
                // vector nor multiply does not keep the tile's earlier vector or multiply setting.
                myTile.ResetAnnotTileType();
                if (operation_type == (int)AnnotUpdateInfo.e_vector)
                    myTile.PopulateVectorData();
                else if (operation_type == (int)AnnotUpdateInfo.e_multiply || operation_type == (int)AnnotUpdateInfo.e_multiply_vector)
                    myTile.SetMultiplyBlend(true);

                Object[] parms = new Object[0];
                // Draw is queued asynchronously, so this method returns before the tile appears.
                parent.Dispatcher.BeginInvoke(new VoidDelegate(myTile.Draw), System.Windows.Threading.DispatcherPriority.Normal, parms); // context switch to UI thread
                
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in creating annotation.");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
        }

        private delegate void ResizeAnnotTileDelegate(long x_in_page, long y_in_page, UInt32 width, UInt32 height, int x_offset, int y_offset, UInt32 page_num, UInt32 annot_index, UInt32 seq_num);

        private void ResizeAnnotTile(long x_in_page, long y_in_page, UInt32 width, UInt32 height, int x_offset, int y_offset, UInt32 page_num, UInt32 annot_index, UInt32 seq_num)
        {
            try
            {
                // Resize runs on the dispatcher some time after it was queued, so the sequence is
                // checked again. If a newer operation for the same annotation was accepted in the
                // meantime, this one returns.
                if (!this.CheckAnnotSequence(page_num, annot_index, seq_num))
                    return;

                // Note that calling this method is entirely pointless. We end up assigning
                // a new tile once we're sure which setting to use from the merge operation
                // (in the member method Populate(...))
                AnnotTile newEdit = GetAnnotTile(page_num, annot_index);
            
                // A missing tile is ignored, and the offsets are cast from int to UInt32 on the
                // way in.
                if (newEdit != null)
                    newEdit.ModifyDimensions(width, height, x_in_page, y_in_page, (UInt32)x_offset, (UInt32)y_offset);
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in ResizeAnnotTile.");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
            
        }

        private delegate void AnnotReindexDelegate(UInt32 page, UInt32 oldIndex, UInt32 index, UInt32 sequenceNumber);

        private void ReIndexAnnot(UInt32 pageNumber, UInt32 oldIndex, UInt32 newIndex, UInt32 sequenceNum)
        {
            try
            {
                // The tile is found by its old index. The index is changed even when the tile has
                // no visual.
                AnnotTile tileInfo = this.GetAnnotTile(pageNumber, oldIndex);
                if (tileInfo != null)
                {
                    FrameworkElement visualAnnot = tileInfo.VisualElement;
                    tileInfo.Index = newIndex;

                    // Otherwise, there's no point in changing the index.
                    if (visualAnnot != null && (Canvas)visualAnnot.Parent != null)
                        Canvas.SetZIndex(visualAnnot, (int)(tileInfo.Index + 1)); // WPF symbolic z is flipped from unmanaged
                }	
            }
            catch (Exception e)
            {
                Debug.WriteLine("Error in PDFViewWPF.ReIndexAnnot call");
                Debug.WriteLine(e.Message);
                Debug.WriteLine(e.StackTrace);
            }
        }

        private String GetAnnotIdentifier(UInt32 page_num, UInt32 annot_index)
        {
            // Builds the same key that CheckAnnotSequence forms inline; for example, page 3 and
            // index 7 give "3_7".
            return page_num + "_" + annot_index;
        }

        /// <summary>
        /// An operation is accepted when its sequence number is at least the last one accepted for
        /// that annotation, and the number is then recorded. Example: with 5 stored for "3_7",
        /// sequence 4 is rejected, 5 is accepted, and 6 is accepted and stored. The first operation
        /// seen for a key is always accepted, and this class never removes entries.
        /// </summary>
        private bool CheckAnnotSequence(UInt32 page_num, UInt32 annot_index, UInt32 sequence)
        {
            String annotKey = page_num + "_" + annot_index;
            Boolean returnVal = false;

            mAnnotTileSync.WaitOne();

            if (!mLastActions.ContainsKey(annotKey))
            {
                mLastActions.Add(annotKey, sequence);
                returnVal = true;
            }
            else if (mLastActions[annotKey] <= sequence)
            {
                returnVal = true;
                mLastActions[annotKey] = sequence;
            }

            mAnnotTileSync.ReleaseMutex();

            return returnVal;
        }

        #endregion

        #region IDisposable Members

        protected virtual void Dispose(bool disposing)
        {
            // Tiles are released only on the Dispose path; when disposing is false, nothing is
            // done.
            if (disposing)
            {
                this.ReleaseAnnotTiles();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        private PDFViewWPF parent;

        // synchronisation stuff
        private Mutex mAnnotTileSync;
        /// <summary>
        /// Serializes whole incoming operations in HandleAnnotOperation, apart from the tile mutex
        /// that guards the list and the sequence table.
        /// </summary>
        private Mutex mIncomingOperationSequencer;

        // stores all the currently tiled annots
        private List<AnnotTile> mAnnotTiles;

        // stores a mapping of annot IDs to sequence numbers
        private AnnotationDefaultDelegate mCreateAnnotTileDelegate;
        private Dictionary<String, UInt32> mLastActions;

        // Multiply blend support
        Boolean mShaderInitialized;
        PixelShader mMultiplyBlendShader;
        /// <summary>
        /// Starts equal to mShaderInitialized, but the IsMultiplyBlendingSupported setter can
        /// change it whether or not the shader loaded.
        /// </summary>
        Boolean mIsMultiplyBlendSupported;
    }

    /// <summary>
    /// Per-page holder of the canvases and image dictionaries used by the view. AnnotManager relies
    /// on PageNumber and on AnnotationHost, which is the canvas that RemoveAnnotsFromTilingPage
    /// takes annotation visuals out of.
    /// </summary>
    class TilingPage
    {
        public Dictionary<UInt32, Image> Tiles;
        public Dictionary<UInt32, Image> OldTiles;
        public UInt32 PageNumber;
        public Canvas Parent;
        public Canvas TileHost;
        public Canvas AnnotationHost;
        public Canvas OldTileHost;
        public UInt32 PageWidth;
        public UInt32 OldPageWidth;

        // Page clearance LastRemovedSequenceNumber is used to store the last removed
        // sequence number for this page, if one has been removed, so that we don't try
        // and add something we've just added. HasARemovedSequenceNumber.
        public int LastRemovedSequenceNumber;
        public bool HasARemovedSequenceNumber;

        public TilingPage(UInt32 pageNumber)
        {
            PageNumber = pageNumber;
            PageWidth = 1;
            OldPageWidth = 1;
            Tiles = new Dictionary<UInt32, Image>();
            OldTiles = new Dictionary<UInt32, Image>();
            TileHost = new Canvas();
            OldTileHost = new Canvas();
            AnnotationHost = new Canvas();
            // AnnotationHost clips its children to its bounds, so annotation visuals that reach
            // past its edge are cut off.
            AnnotationHost.ClipToBounds = true;
        }
    }

    // This class exists to store information about annotations that we've removed from the
    // PDFPage::Id list until we know that we legitimately want to get rid of them for good.
    // When we wind up moving to an "All Annots" view, we want to store annotations which have
    // been deleted before we decide whether or not it's sensible to perform the removal on 
    // the unmanaged thread. This class stores a page number, tile ID, and sequenceNumber
    // which is then packaged as a Tile outside of any page if need be.
    class PreDeletedTile
    {
        public UInt32 PageNumber;
        public UInt32 TileID;
        public int SequenceNumber;

        public PreDeletedTile(UInt32 page_number, UInt32 tile_id, int sequence_number)
        {
            PageNumber = page_number;
            TileID = tile_id;
            SequenceNumber = sequence_number;
        }
    }
}
