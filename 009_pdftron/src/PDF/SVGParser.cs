/*
 * Parses a compact path string into WPF Path shapes: each letter is an operation and is followed
 * by numbers, brace-delimited property blocks, or 'e' to end the path. Parse creates a Path styled
 * from the current brush and stroke state, then calls ParseSingleOp until 'e' or the end of the
 * input, and adds the Path to mPaths. Coordinates go through six native double buffers that
 * Dispose(true) frees.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Shapes;
using System.Windows.Media;

namespace pdftron.PDF
{
    public partial class SVGParser : IDisposable
    {
        /// <summary>
        /// Path currently being built; Parse creates it and the 'e' operation assigns
        /// mCurrentGeometry to it as its data.
        /// </summary>
        System.Windows.Shapes.Path mCurrentPath;
        System.Windows.Media.PathFigure mCurrentFigure;
        PathGeometry mCurrentGeometry;
        List<System.Windows.Shapes.Path> mPaths;

        ValueType mFillColour;
        ValueType mStrokeColour;
        string mInput;
        bool mDisposed;
        /// <summary>
        /// Init runs before the input is stored, so the initial parser state comes from it.
        /// </summary>
        public SVGParser (string buf)
        {
            Init ();

            mInput = buf;
        }

        /// <summary>
        /// Frees all six native buffers. GC.KeepAlive keeps this object reachable until the deletes
        /// have finished.
        /// </summary>
        unsafe void FreeNativeBuffers ()
        {
            NativeHeap.Delete ((void*)m_shape_start);

            NativeHeap.Delete ((void*)m_pos);

            NativeHeap.Delete ((void*)m_offset);

            NativeHeap.Delete ((void*)m_scale);

            NativeHeap.Delete ((void*)m_stroke_scale);

            NativeHeap.Delete ((void*)m_temp_coords);

            GC.KeepAlive(this);
        }

	    /// <summary>
	    /// Frees the buffers at most once, and only when called with disposing true.
	    /// </summary>
	    protected virtual void Dispose ([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] Boolean disposing)
	    {
            if (disposing && !mDisposed) {
                FreeNativeBuffers ();
                mDisposed = true;
            }
	    }

        public void Dispose ()
        {
            Dispose (true);
            GC.SuppressFinalize (this);
        }

        /// <summary>
        /// Input that is already used up yields an empty styled Path, which is still added to
        /// mPaths.
        /// </summary>
        public System.Windows.Shapes.Path Parse ()
        {
            mCurrentPath = GetNewPath ();
            bool bDone = false;
            if (mIndex < mInput.Length) {
                while (!bDone) {
                    bDone = ParseSingleOp ();

                    if (mIndex >= mInput.Length)
                        break;
                }
            }
            mPaths.Add (mCurrentPath);
            return mCurrentPath;
        }

        private bool ParseSingleOp ()
        {
            // mIndex marks the start of the operation's arguments, one past the letter, and
            // mOpIndex scans ahead to the next letter.
            char opCode = mInput [(int)mOpIndex++];
            ++mIndex;

            if (mOpIndex < mInput.Length) {
                // Every character up to '9' counts as an argument, which takes in digits, spaces,
                // commas, '.' and '-'; the first letter or '{' stops the scan.
                while (mInput [(int)mOpIndex] <= '9') {
                    ++mOpIndex;

                    if (mOpIndex >= mInput.Length)
                        break;
                }
            }

            // An uppercase letter is made lowercase by adding 0x20 and means absolute coordinates;
            // a lowercase letter means relative ones. For example, 'L' becomes 'l' with
            // mIsRelative false.
            if ((opCode >= 'A') && (opCode <= 'Z')) {
                opCode = (char)(opCode + 0x20);
                mIsRelative = false;
            } else {
                mIsRelative = true;
            }

            switch (opCode) {
                case 'c':
                    ParseCubic (mIndex); break;
                // 'e' commits the geometry and returns true, which ends the loop in Parse.
                case 'e':
                    mIndex = mOpIndex;
                    mCurrentPath.Data = mCurrentGeometry;
                    return true;
                case 'h':
                    ParseHLine (mIndex); break;
                case 'l':
                    ParseLine (mIndex);  break;
                case 'm':
                    ParseMove (mIndex);  break;
                case 's':
                case 't':
                    ParseSmoothed (mIndex); break;
                case 'v':
                    ParseVLine (mIndex);  break;
                case 'z':
                    EndPath (); break;
                    
                // Skips to the closing brace so that the letters inside a property block are not
                // read as operations. A parse error in the block is logged and ignored.
                case '{':
                    if (mOpIndex < mInput.Length) {
                        while (mInput [(int)mOpIndex] != '}') {
                            ++mOpIndex;
                            if (mOpIndex >= mInput.Length)
                                break;
                        }
                    }
                    try {
                        ParseProperty (mIndex);
                    } catch (Exception ex) {
                        Debug.WriteLine ("Error parsing property\n" + ex.Message + "\n" + ex.StackTrace);
                    }
                    break;

            }

            // The next operation starts where the scan stopped. Unknown letters fall through to
            // here, which skips them together with their arguments.
            mIndex = mOpIndex;
            return false;
        }

        double mThickness;
        Enum mStartLineCap;
        Enum mEndLineCap;
        Enum mLineJoin;
        double mMiterLimit;




        /// <summary>
        /// mIndex is the argument start of the current operation and mOpIndex is the lookahead
        /// position of the next one.
        /// </summary>
        uint mIndex;
        uint mOpIndex;

        bool mIsRelative;

        unsafe double* m_shape_start;

        unsafe double* m_pos;

        unsafe double* m_offset;

        unsafe double* m_scale;

        unsafe double* m_stroke_scale;

        unsafe double* m_temp_coords;

        /// <summary>
        /// X values go to the even slots and Y values to the odd slots of the coordinate buffer, so
        /// pair 1 uses slots 2 and 3.
        /// </summary>
        private uint ConsumeX (uint index, int coordIndex)
        {
            return ConsumeCoord (index, coordIndex * 2);
        }
        private uint ConsumeY (uint index, int coordIndex)
        {
            return ConsumeCoord (index, coordIndex * 2 + 1);
        }
        /// <summary>
        /// Each Consume call starts at the index returned by the one before, so the two values are
        /// read in order.
        /// </summary>
        private uint ConsumeCoordPair (uint index, int coordIndex)
        {
            int internalCoordIndex = coordIndex * 2;
            uint coordIndexPassed = ConsumeCoord (index, internalCoordIndex);
            return ConsumeCoord (coordIndexPassed, internalCoordIndex + 1);
        }

        /// <summary>
        /// Reads six values into slots 0 to 5, enough for the three points of a cubic segment.
        /// </summary>
        private uint ConsumeThreePairs (uint index)
        {
            uint index2 = ConsumeCoord (index, 0);
            uint index3 = ConsumeCoord (index2, 1);

            uint index4 = ConsumeCoord (index3, 2);

            uint index5 = ConsumeCoord (index4, 3);

            uint index6 = ConsumeCoord (index5, 4);

            uint index7 = ConsumeCoord (index6, 5);
            return index7;
        }
        /// <summary>
        /// 'r' is round, 's' is square, and any other character is flat.
        /// </summary>
        private Enum GetPenLineCap ([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U2)] char prop)
        {
            if (prop == 'r')
                return PenLineCap.Round;
            else if (prop == 's')
                return PenLineCap.Square;
            else
                return PenLineCap.Flat;
        }

        SolidColorBrush mStrokeBrush;
        SolidColorBrush mFillBrush;
        /// <summary>
        /// Counts non-move operations.
        /// </summary>
        uint mNonMoveCount;

        /// <summary>
        /// The colour is boxed and set through ColorProperty.
        /// </summary>
        private SolidColorBrush InitNewBrush (ValueType colour) 
        {
            SolidColorBrush br = new SolidColorBrush ();
            br.SetValue (SolidColorBrush.ColorProperty, colour);
            return br;
        }

        /// <summary>
        /// Each new Path copies the current brushes, join, caps, miter limit and computed
        /// thickness, so a property block only affects paths created after it.
        /// </summary>
        private System.Windows.Shapes.Path GetNewPath ()
        {
            System.Windows.Shapes.Path pth = new System.Windows.Shapes.Path ();
            pth.Stroke = mStrokeBrush;
            pth.Fill = mFillBrush;
            pth.SetValue (System.Windows.Shapes.Path.StrokeLineJoinProperty, this.mLineJoin);
            pth.SetValue (System.Windows.Shapes.Path.StrokeStartLineCapProperty, this.mStartLineCap);
            pth.SetValue (System.Windows.Shapes.Path.StrokeEndLineCapProperty, this.mEndLineCap);
            pth.SetValue (System.Windows.Shapes.Path.StrokeMiterLimitProperty, this.mMiterLimit);
            pth.SetValue (System.Windows.Shapes.Path.StrokeThicknessProperty, CalculateStrokeThickness ());
            return pth;
        }

        private void RenderCurrentGeometry ()
        {
            mCurrentPath.Data = mCurrentGeometry;
        }
    }
}
