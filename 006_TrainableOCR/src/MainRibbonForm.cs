/*
 * Runs the main window of an OCR training editor: drawings open in a multi-view PDF control, the
 * user draws or auto-extracts boxes around characters, and each box becomes a BoxCharacteristics
 * entry in the static list DrawingView.characteristics. That shared list is the one source for the
 * grid, the extraction panel and the navigation buttons, which look an entry up by matching its
 * annotation against selectedAnnotation[0]. Edits in the value and coordinate fields are written
 * back to the selected entry, move its annotation and capture its image again. Saving groups the
 * entries by document and page rotation, writes one image and one box file per group, and then
 * runs the TrainableOCRHelper steps in a fixed order to build a single trained-data file. Zoom is
 * kept in step between the drawing and an eleven-step status-bar track bar, with updatingZoomBar
 * guarding against feedback.
 */
using DevExpress.XtraBars;
using DevExpress.XtraBars.Docking;
using DevExpress.XtraBars.Ribbon;
using GdPicture9;
using IXControls;
using BelnoVio.Presentation;
using pdftron.PDF;
using pdftron.PDF.Annots;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using static pdftron.PDF.Page;
using static pdftron.PDF.PDFViewCtrl;
using PDFViewCtrl = pdftron.PDF.PDFViewCtrl;
using lang = BelnoVio.lang;

namespace TrainableOCR
{
    /// <summary>
    /// The main form for the OCR Trainer.
    /// </summary>
	public partial class MainRibbonForm : RibbonForm
	{
        /// <summary>
        /// Suffix given to each renamed per-group training file; the base is the group's font name,
        /// as in "UnknownFont1.e_0.tr".
        /// </summary>
        protected const string TRExtension = ".tr";

		/// <summary>
		/// Holds every open drawing view; Drawing and ZoomDialog both wrap this same instance, so
		/// they act on the same active view.
		/// </summary>
		private MultiDrawingView multiDrawingView;
		private ZoomDialog zdlg;
		private Drawing drawing;

		/// <summary>
		/// Set by the auto-extract command; while true, grid selection does not refill the
		/// extraction panel and coordinate edits do not move annotations.
		/// </summary>
		private bool isAutoExtractEnable;

		/// <summary>
		/// True only while RefreshStatusBarZoom writes the track bar, so
		/// statusTrackZoom_EditValueChanged does not feed that value back into SetZoom.
		/// </summary>
		private bool updatingZoomBar;
		/// <summary>
		/// The current selection; code here keeps at most one annotation in it, always clearing the
		/// list before adding, and reads only index 0.
		/// </summary>
		private List<Annot> selectedAnnotation = new List<Annot>();

        /// <summary>
        /// Constructor for the main form.
        /// </summary>
		public MainRibbonForm()
		{
			// The designer controls must exist before anything below touches pictCharView, the
			// status bar or the panels.
			InitializeComponent();

			pictCharView.SetLicenseNumber("YOUR_GDPICTURE_LICENSE_KEY");
			multiDrawingView = new MultiDrawingView();
			Controls.Add(multiDrawingView);

			multiDrawingView.Dock = DockStyle.Fill;
			drawing = new Drawing(multiDrawingView);
			zdlg = new ZoomDialog(multiDrawingView);
			// No drawing is open yet, so the zoom controls start disabled and the page navigation
			// shows 0/0 with every arrow disabled.
			RefreshStatusBarZoomControls(null);
			SetPageNavigationUI(0, 0);
			// With an empty characteristics list this disables the extraction panel and sets the
			// counter label to 0/0.
			SetExtractionPanelControlsEnabledness();

			// Runs last so these captions replace the ones set during InitializeComponent.
			LocalizeResourceStrings();
		}

        #region Methods

        /// <summary>
        /// Localize User Interface Strings.
        /// </summary>
        private void LocalizeResourceStrings()
        {
			dockPanelExtraction.Text = lang.AppStrings.txtExtraction;

			layoutControlItemValue.Text = lang.AppStrings.txtValue + ":";
			dockPanelBoxCharacteristics.Text = lang.AppStrings.txtBoxCharacteristics;

			ctxBtnExtract.Caption = lang.AppStrings.txtExtract;
			ctxBtnAutoExtract.Caption = lang.AppStrings.txtAutoExtract;
			ctxBtnPan.Caption = lang.AppStrings.txtPan;
			ctxZoomMenu.Caption = lang.AppStrings.txtZoom;
			ctxBtnZoomIn.Caption = lang.AppStrings.txtZoomIn;
			ctxBtnZoomOut.Caption = lang.AppStrings.txtZoomInOut;
			ctxBtnZoomToArea.Caption = lang.AppStrings.txtZoomToArea;
			ctxBtnFitPage.Caption = lang.AppStrings.txtFitPage;
			layoutControlItemHeight.Text = lang.AppStrings.txtTop;
			layoutControlItemLeftValue.Text = lang.AppStrings.txtLeft;
			layoutControlItemTopValue.Text = lang.AppStrings.txtBottom;
			layoutControlItemWidthValue.Text = lang.AppStrings.txtRight;

			// The grid headers reuse the field-label strings with their colons stripped, so
			// "Left:" becomes "Left".
			gridColumnLeft.Caption = lang.AppStrings.txtLeft.Replace(":", "");
			gridColumnTop.Caption = lang.AppStrings.txtBottom.Replace(":", "");
			gridColumnWidth.Caption = lang.AppStrings.txtRight.Replace(":", "");
			gridColumnHeight.Caption = lang.AppStrings.txtTop.Replace(":", "");

		}

        /// <summary>
        /// Lets other classes reach the grid view, for example to read or change its selection.
        /// </summary>
        public DevExpress.XtraGrid.Views.Grid.GridView GetBoxCharacteristicsGridView()
        {
			return gridViewBoxCharacteristics;
        }

		public bool IsAutoExtractEnable
		{
			get { return isAutoExtractEnable; }
			set { isAutoExtractEnable = value; }
		}

        #endregion


        #region Event Handlers

        /// <summary>
        /// One handler serves the application-menu and ribbon add/remove items; it tells them apart
        /// by comparing e.Item.
        /// </summary>
        private void DropDownMenuItemClickEventHandler(object sender, ItemClickEventArgs e)
		{
			if (e.Item == appMnuAddDrawing || e.Item == barBtnAddDrawing)
			{
				drawing.openDrawing();
			}
			if (e.Item == barBtnRemoveDrawing)
			{
				drawing.RemoveCurrentDrawing();
				SetExtractionPanelControlsEnabledness();
				// Once the last view is closed, page navigation and zoom go back to their empty,
				// disabled state.
				if (multiDrawingView.DrawingViewCount == 0)
				{
					SetPageNavigationUI(0,0);
					RefreshStatusBarZoomControls(null);
				}
				
			}

		}

		private void barBtnZoomHundred_ItemClick(object sender, ItemClickEventArgs e)
		{
			drawing.scaleToActualSize();
		}

		private void barBtnFitWidth_ItemClick(object sender, ItemClickEventArgs e)
		{
			drawing.ZoomToFit(true);
		}

		private void barBtnFitHeight_ItemClick(object sender, ItemClickEventArgs e)
		{
			drawing.ZoomToFit(false);
		}

		private void barBtnFitPage_ItemClick(object sender, ItemClickEventArgs e)
		{
			drawing.fitPage();
		}

		private void barBtnZoomIn_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Steps are passed as +1 or -1; zoom out calls the same method with -1.
			drawing.ZoomIncrease(1);
		}

		private void barBtnZoomOut_ItemClick(object sender, ItemClickEventArgs e)
		{
			drawing.ZoomIncrease(-1);
		}

		void barBtnZoom_ItemClick(object Sender, ItemClickEventArgs e)
		{
			zoomSelectedDrawing();
		}
		private void barBtnZoomToArea_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Zoom-to-area is a tool mode of the active view, so it takes effect on the next drag
			// there rather than at once.
			SetToolMode(ToolMode.e_zoom_in);
		}


		private void RotateDrawingItemClickEventHandler(object sender, ItemClickEventArgs e)
		{
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				// The Tag set on the ribbon items picks the direction: true on the clockwise
				// button, false on the counter-clockwise one.
				drawing.RotateDrawing((bool)e.Item.Tag);
			}
			finally
			{
				// Restored in finally so the wait cursor does not remain if the rotation throws.
				Cursor.Current = Cursors.Default;
			}
		}

		/// <summary>
		/// Cancelling StartSizing stops the user from resizing the extraction and insert-symbol
		/// panels.
		/// </summary>
		void dockManagerMainForm_StartSizing(object sender, StartSizingEventArgs e)
		{
			if (e.Panel == dockPanelExtraction)
				e.Cancel = true;
			if (e.Panel == dockPanelInsertSymbol)
				e.Cancel = true;
		}

        #endregion

        public void SetToolMode(ToolMode mode)
		{
			// Does nothing when no drawing is active.
			PDFViewSelection view = multiDrawingView.ActiveDrawingView;
			if (view == null)
			{
				return;
			}
			view.SetToolMode(mode);
		}

		void barBtnExtract_ItemClick(object sender, ItemClickEventArgs e)
		{
			// The custom tool mode is the box-drawing mode used for manual extraction; unlike auto
			// extract it leaves isAutoExtractEnable unchanged.
			SetToolMode(ToolMode.e_custom);
		}

		public void ShowCapturedPicture(System.Drawing.Bitmap image)
		{
			pictCharView.DisplayFromBitmap(image);
		}

		/// <summary>
		/// Each Text assignment fires that field's EditValueChanged handler, which writes the value
		/// back to the selected characteristic. Convert.ToInt32 rounds halves to the even integer,
		/// so 10.5 gives 10 and 11.5 gives 12. The label mapping is Left=x1, Bottom=y1, Right=x2,
		/// Top=y2, matching the captions set in LocalizeResourceStrings.
		/// </summary>
		public void SetBoxCoordinateValues(Rect val, string boxvalue = "?")
		{
			textEditValue.Text = boxvalue;
			textEditLeft.Text = Convert.ToInt32(val.x1).ToString();
			textEditTop.Text = Convert.ToInt32(val.y1).ToString();
			textEditWidth.Text = Convert.ToInt32(val.x2).ToString();
			textEditHeight.Text = Convert.ToInt32(val.y2).ToString();
		}

		private void barBtnSave_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Save builds the trained-data file from every open drawing that has at least one
			// characteristic; drawings without characteristics are skipped in the loop below.
			List<string> alldoc = multiDrawingView.GetAllOpenedDrawingTabNames();

			List<string> imagefiles = new List<string>();
			List<string> boxfiles = new List<string>();
			List<string> fontNameList = new List<string>();

			SaveFileDialog savedlg = new SaveFileDialog();

			try
			{
				// Nothing happens, not even the dialog, when the characteristics list is empty.
				if (alldoc != null && DrawingView.characteristics.Count > 0)
				{
					// All intermediate files are written to this working folder under the
					// application-data folder; box files are kept afterwards in its BoxFiles
					// subfolder.
					string filepath = Path.Combine(IXPaths.GetApplicationDataFolder(), "TrainableOCR");

					string boxFolderPath = Path.Combine(filepath, "BoxFiles");

					if (!Directory.Exists(boxFolderPath))
					{
						Directory.CreateDirectory(boxFolderPath);
					}

					savedlg.InitialDirectory = filepath;
					savedlg.Filter = lang.AppStrings.txtTraineddataDictionaryFilter;

					DialogResult result = savedlg.ShowDialog();
					if (result == DialogResult.OK)
					{
						string destinationFolder = Path.GetDirectoryName(savedlg.FileName);
						string destinationFileName = Path.GetFileName(savedlg.FileName);

						// Shared across all documents, so each non-empty rotation group gets its
						// own number: a first document with 0° and 90° groups yields UnknownFont1
						// and UnknownFont2.
						int fontNumberCount = 0;
						foreach (string doc in alldoc)
						{
							// FindAll returns new lists, so the placeholder entries added below go
							// into these local lists and never into DrawingView.characteristics.
							List<BoxCharacteristics> boxCharacteristics = DrawingView.characteristics.FindAll(x => x.DocumentName == doc);
							if (boxCharacteristics.Count > 0)
							{
								List<BoxCharacteristics> normalPageRotationCharList = boxCharacteristics.FindAll(
									x => x.PageRotation == Rotate.e_0);

								List<BoxCharacteristics> rotatedPageRotationCharList = boxCharacteristics.FindAll(
									x => x.PageRotation == Rotate.e_90);

								List<BoxCharacteristics> strongRotatedPageRotationCharList = boxCharacteristics.FindAll(
									x => x.PageRotation == Rotate.e_180);

								List<BoxCharacteristics> inverseStrongRotatedPageRotationCharList = boxCharacteristics.FindAll(
									x => x.PageRotation == Rotate.e_270);

								// The first entry supplies the document, annotation and rotation
								// that the placeholders copy.
								BoxCharacteristics bChar = boxCharacteristics[0];
								PDFDoc doc1 = bChar.DocumentObject;
								int pcount = doc1.GetPageCount();

								// Adds a zero-sized entry with value "?" for every page that has
								// no box in the group, so all page numbers from 1 to the page
								// count appear. For example, with 3 pages and boxes only on page
								// 2, placeholders are added for pages 1 and 3.
								Action<List<BoxCharacteristics>> charAction = (List<BoxCharacteristics> ch) =>
								{

									var allpages = Enumerable.Range(1, pcount).ToList();

									foreach (var item in ch)
									{
										allpages.RemoveAll(r=> item.PageNumber == r);
									}

									foreach (var page in allpages)
									{
										ch.Add(new BoxCharacteristics(bChar.DocumentObject,
										page, new Bitmap(1, 1), bChar.Annotation, "?", bChar.PageRotation)
										{ Top = 0, Left = 0, Right = 0, Width = 0, Height = 0, Bottom = 0});
									}

								};

								if (normalPageRotationCharList.Count > 0)
								{
									charAction(normalPageRotationCharList);
								}

								if (rotatedPageRotationCharList.Count > 0)
								{
									charAction(rotatedPageRotationCharList);									
								}

								if (strongRotatedPageRotationCharList.Count > 0)
								{
									charAction(strongRotatedPageRotationCharList);
								}

								if (inverseStrongRotatedPageRotationCharList.Count > 0)
								{
									charAction(inverseStrongRotatedPageRotationCharList);
								}
								
								// Whitespace is removed from the document name because it becomes
								// part of every intermediate file name.
								string docWithoutSpaces = System.Text.RegularExpressions.Regex.Replace(doc, @"\s+", "");

								// Called for all four groups; the method ignores empty lists, so
								// only rotations that actually occur produce files.
								ImageAndBoxFileCreation(normalPageRotationCharList, filepath, ref fontNumberCount,
									docWithoutSpaces, ref imagefiles, ref boxfiles, ref fontNameList);

								ImageAndBoxFileCreation(rotatedPageRotationCharList, filepath, ref fontNumberCount,
									docWithoutSpaces, ref imagefiles, ref boxfiles, ref fontNameList);

								ImageAndBoxFileCreation(strongRotatedPageRotationCharList, filepath, ref fontNumberCount,
									docWithoutSpaces, ref imagefiles, ref boxfiles, ref fontNameList);

								ImageAndBoxFileCreation(inverseStrongRotatedPageRotationCharList, filepath, ref fontNumberCount,
									docWithoutSpaces, ref imagefiles, ref boxfiles, ref fontNameList);
							}
						}

						//ExtractFeatures, MFTraining & CNTraining do need the same number of tif and box files
						if (imagefiles.Count == boxfiles.Count)
						{
							// Pairs image i with box file i; both are added in the same
							// ImageAndBoxFileCreation call, so the indexes match.
							for (int i = 0; i < imagefiles.Count; i++)
							{
								TrainableOCRHelper.CreateTRFile(filepath, imagefiles[i], boxfiles[i]);
							}
						}

						// Every file named in the helper's shared trFileList must exist in the
						// working folder; if any is missing, an error is shown and the pipeline
						// stops, with the lists cleared in finally.
						foreach (var trFile in TrainableOCRHelper.trFileList)
						{
							if (!File.Exists(Path.Combine(filepath, trFile)))
							{
								MessageBox.Show(lang.AppStrings.ResourceManager.GetString("msgErrorCreatingTRFile"), lang.AppStrings.ResourceManager.GetString("commandBarName"), MessageBoxButtons.OK);
								return;
							}
						}

                        int flist1 = TrainableOCRHelper.trFileList.Count;
                        int flist2 = fontNameList.Count;
                        // Renames each training file after its font name, as in
                        // "UnknownFont2.e_90.tr", and writes that new name back into the same slot
                        // so later steps and cleanup use it. This only runs when there is one font
                        // name per training file.
                        if (flist1 == flist2)
						{
                            for (int i = 0; i < flist1; i++)
                            {
                                TrainableOCRHelper.RenameIntermediateFiles(filepath, TrainableOCRHelper.trFileList[i], (fontNameList[i] + TRExtension));
								TrainableOCRHelper.trFileList.RemoveAt(i);
								TrainableOCRHelper.trFileList.Insert(i, fontNameList[i] + TRExtension);
                            }
                        }

						// The remaining steps depend on one another's outputs, so their order
						// matters: the character set from the box files, then the MF training
						// outputs renamed with a custom. prefix, then CN training and its
						// normproto, and finally the combined trained-data file.
						TrainableOCRHelper.CreateUniCharsetFile(filepath, boxfiles);

						TrainableOCRHelper.CreateMFTrainingFiles(filepath);

						TrainableOCRHelper.RenameIntermediateFiles(filepath, "inttemp", "custom.inttemp");
						TrainableOCRHelper.RenameIntermediateFiles(filepath, "Microfeat", "custom.Microfeat");
						TrainableOCRHelper.RenameIntermediateFiles(filepath, "pffmtable", "custom.pffmtable");
						TrainableOCRHelper.RenameIntermediateFiles(filepath, "shapetable", "custom.shapetable");

						TrainableOCRHelper.CreateCNTrainingFiles(filepath);

						TrainableOCRHelper.RenameIntermediateFiles(filepath, "normproto", "custom.normproto");

						TrainableOCRHelper.CombineAllFilesToGenerateFinalTraineddataFile(filepath);

						// Once custom.traineddata exists, the intermediates are deleted from the
						// working folder.
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.inttemp");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.Microfeat");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.pffmtable");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.normproto");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "unicharset");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.unicharset");
						TrainableOCRHelper.RemoveIntermediateFiles(filepath, "custom.shapetable");

						foreach (string trFilename in TrainableOCRHelper.trFileList)
						{
							TrainableOCRHelper.RemoveIntermediateFiles(filepath, trFilename);
						}

						foreach (string imgFile in imagefiles)
						{
							TrainableOCRHelper.RemoveIntermediateFiles(filepath, imgFile);
						}

						for (int i = 0; i < boxfiles.Count; i++)
						{
							string filename = boxfiles[i];
							// Strips the font part from the box file name: with font name
							// "UnknownFont1.e_0", "Drawing.UnknownFont1.e_0.box" becomes
							// "Drawing.e_0.box". This relies on boxfiles and fontNameList having
							// been filled in step.
							string imgFileName1 = "." + fontNameList[i].Split('.').GetValue(0)?.ToString() + ".";
							string finalBoxFileName = filename.Replace(imgFileName1, ".");
							string destboxFile = Path.Combine(boxFolderPath, finalBoxFileName);

							TrainableOCRHelper.RenameIntermediateFiles(filepath, boxfiles[i], Path.GetFileName(finalBoxFileName));

							// An existing box file of the same name in BoxFiles is replaced.
							if (File.Exists(destboxFile))
							{
								File.Delete(destboxFile);
							}
							File.Move(Path.Combine(filepath, Path.GetFileName(finalBoxFileName)), destboxFile);
						}

						// If the chosen folder is the working folder, the result is renamed in
						// place to the chosen name. Otherwise it is first renamed with a "Temp"
						// suffix and then moved to the chosen path below.
						if (NormalizePath(filepath) == NormalizePath(destinationFolder))
						{
							if (File.Exists(Path.Combine(filepath, destinationFileName)))
							{
								File.Delete(Path.Combine(filepath, destinationFileName));
							}
							TrainableOCRHelper.RenameIntermediateFiles(filepath, "custom.traineddata", destinationFileName);
						}
						else
						{
							if (File.Exists(Path.Combine(filepath, destinationFileName + "Temp")))
							{
								File.Delete(Path.Combine(filepath, destinationFileName + "Temp"));
							}
							TrainableOCRHelper.RenameIntermediateFiles(filepath, "custom.traineddata", destinationFileName + "Temp");
						}

						// Polls every 100 ms until the renamed file is visible, then replaces any
						// existing file at the chosen path.
						if (NormalizePath(filepath) != NormalizePath(destinationFolder))
						{
							//Make sure the rename occurs successfuly so that File finally appears in the folder and then check to existence of files in destination folder before copying 
							while (!File.Exists(Path.Combine(filepath, destinationFileName + "Temp")))
							{
								Thread.Sleep(100);
							}
							if (File.Exists(savedlg.FileName))
							{
								File.Delete(savedlg.FileName);
							}
							File.Move(Path.Combine(filepath, destinationFileName + "Temp"), savedlg.FileName);

						}

						MessageBox.Show(lang.AppStrings.ResourceManager.GetString("msgTrainingFinished"), lang.AppStrings.ResourceManager.GetString("commandBarName"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
				}

			}
			catch (Exception ex)
			{
				// Any exception in the pipeline ends the save with its message in a dialog.
				MessageBox.Show(ex.Message, lang.AppStrings.ResourceManager.GetString("commandBarName"), MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
			finally
			{
				imagefiles.Clear();
				boxfiles.Clear();
				// The helper's list is static, so it is cleared here to keep names from this run
				// out of the next save.
				TrainableOCRHelper.trFileList.Clear();
                fontNameList.Clear();
			}
		}

		public void AddItemToSelectedAnnotationList(Annot annot)
		{
			selectedAnnotation.Add(annot);
		}

        public void ClearSelectedAnnotationList()
        {
			selectedAnnotation.Clear();
        }

		public Annot GetSelectedAnnotationItemFromList()
		{
			// Throws when the list is empty; the edit handlers below catch this and do nothing.
			return selectedAnnotation[0];
		}

		private void textEditValue_EditValueChanged(object sender, EventArgs e)
		{
			try
			{
				// Reference equality on the annotation finds the characteristic behind the current
				// selection.
				var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
				if (item != null)
				{
					item.Value = textEditValue.Text;
					// ResetBindings(false) redraws the grid rows with the new value without
					// reloading the list's schema.
					this.boxCharacteristicsBindingSource.ResetBindings(false);
				}
			}
			catch (Exception)
			{

			}
		}

		void barBtnPan_ItemClick(object sender, ItemClickEventArgs e)
		{
			SetToolMode(ToolMode.e_pan);
		}

		public void selectFirstCharacteristics()
		{
			this.selectFirstChar();
		}

		public void selectPreviousCharacteristics()
		{
			this.selectPreviousChar();
		}

		public void selectNextCharacteristics()
		{
			this.selectNextChar();
		}

		public void selectLastCharacteristics()
		{
			this.selectLastChar();
		}

        #region Characteristic Navigation

        /// <summary>
        /// Each navigation method runs the same sequence: make the item's annotation the only
        /// selection, switch to its drawing and page, update the page counter and extraction panel,
        /// highlight the box, and select the matching grid row.
        /// </summary>
        private void selectFirstChar()
		{
			if (DrawingView.characteristics.Count == 0) return;

			var item = DrawingView.characteristics[0];

			ClearSelectedAnnotationList();
			AddItemToSelectedAnnotationList(item.Annotation);

			var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);

			drawingView.SetCurrentPage(item.PageNumber);
			multiDrawingView.ShowDrawingView(drawingView);

			SetPageNavigationUI(item.PageNumber, item.DocumentObject.GetPageCount());
			updateExtractionPanelControlValues(item);
			drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
			selectCharacteristicsFromBoxCharacteristicsGrid(DrawingView.characteristics.IndexOf(item));
		}

		private void selectPreviousChar()
		{
			if (DrawingView.characteristics.Count == 0) return;

			int index = this.getIndexOfSelectedAnnotationFromList();
			// Also returns when the selection is not in the list (index -1).
			if (index <= 0) return;

			var item = DrawingView.characteristics[index - 1];

			var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);

			ClearSelectedAnnotationList();
			AddItemToSelectedAnnotationList(item.Annotation);
			drawingView.SetCurrentPage(item.PageNumber);
			multiDrawingView.ShowDrawingView(drawingView);
			SetPageNavigationUI(item.PageNumber, item.DocumentObject.GetPageCount());
			updateExtractionPanelControlValues(item);
			drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
			selectCharacteristicsFromBoxCharacteristicsGrid(DrawingView.characteristics.IndexOf(item));
		}

		private void selectNextChar()
		{
			if (DrawingView.characteristics.Count == 0) return;

			int index = this.getIndexOfSelectedAnnotationFromList();
			// If the selection is not found, index is -1, so "next" selects item 0.
			if (index == (DrawingView.characteristics.Count - 1)) return;

			var item = DrawingView.characteristics[index + 1];
			var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);

			ClearSelectedAnnotationList();
			AddItemToSelectedAnnotationList(item.Annotation);
			drawingView.SetCurrentPage(item.PageNumber);
			multiDrawingView.ShowDrawingView(drawingView);
			SetPageNavigationUI(item.PageNumber, item.DocumentObject.GetPageCount());
			updateExtractionPanelControlValues(item);
			drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
			selectCharacteristicsFromBoxCharacteristicsGrid(DrawingView.characteristics.IndexOf(item));
		}

		private void selectLastChar()
		{
			if (DrawingView.characteristics.Count == 0) return;

			var item = DrawingView.characteristics[DrawingView.characteristics.Count - 1];

			var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);

			ClearSelectedAnnotationList();
			AddItemToSelectedAnnotationList(item.Annotation);
			drawingView.SetCurrentPage(item.PageNumber);
			multiDrawingView.ShowDrawingView(drawingView);
			SetPageNavigationUI(item.PageNumber, item.DocumentObject.GetPageCount());
			updateExtractionPanelControlValues(item);
			drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
			selectCharacteristicsFromBoxCharacteristicsGrid(DrawingView.characteristics.IndexOf(item));
		}
        #endregion


		/// <summary>
		/// All four extraction-panel navigation buttons share this handler, which dispatches on the
		/// sender.
		/// </summary>
		private void CharacteristicNavigationButtonsEventHandler(object sender, EventArgs e)
		{
			if (sender == btnFirst)
			{
				this.selectFirstCharacteristics();
				return;
			}
			if (sender == btnPrev)
			{
				this.selectPreviousCharacteristics();
				return;
			}
			if (sender == btnNext)
			{
				this.selectNextCharacteristics();
				return;
			}
			if (sender == btnLast)
			{
				this.selectLastCharacteristics();
			}
		}

		public void updateExtractionPanelControlValues(BoxCharacteristics chr)
		{
			// The rectangle comes from the live annotation rather than the stored integers, so the
			// fields show its current position.
			this.SetBoxCoordinateValues(chr.Annotation.GetRect(), chr.Value);
			this.ShowCapturedPicture(chr.Img);
		}

		/// <summary>
		/// Returns -1 if no characteristic owns the selected annotation, and throws if nothing is
		/// selected.
		/// </summary>
		public int getIndexOfSelectedAnnotationFromList()
		{
			return DrawingView.characteristics.FindIndex(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
		}

		public void addDataInsideBoxCharacteristicsGrid()
		{
			var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());

			// BindingSource.Add returns the position of the new item, which is then selected in
			// the grid.
			var indexPos = this.boxCharacteristicsBindingSource.Add(item);
			this.selectCharacteristicsFromBoxCharacteristicsGrid(indexPos);
		}

		private void gridViewBoxCharacteristics_RowCellStyle(object sender, DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs e)
		{
			// Only the Value column is styled: "?" marks a character not yet given a value and is
			// shown white on red, and every value cell uses the GDT symbol font so symbols show
			// correctly.
			if (e.Column.FieldName == "Value")
			{
				DevExpress.XtraGrid.Views.Grid.GridView view = sender as DevExpress.XtraGrid.Views.Grid.GridView;
				if (view.GetRowCellDisplayText(e.RowHandle, view.Columns["Value"]) == "?")
				{ e.Appearance.BackColor = Color.Red; e.Appearance.ForeColor = Color.White; }

				e.Appearance.Font = new System.Drawing.Font("SOLIDWORKS GDT", 8.25F);

			}
		}

		public void removeItemFromBoxCharacteristicsBindingSource(int index)
		{
			this.boxCharacteristicsBindingSource.RemoveAt(index);
		}

		public void clearAllContentsFromExtractionPanelUI()
		{
			// Clearing the fields fires their EditValueChanged handlers; Int32.Parse fails on the
			// empty text and those handlers catch it, so nothing is written back.
			textEditValue.Text = "";
			textEditLeft.Text = "";
			textEditTop.Text = "";
			textEditHeight.Text = "";
			textEditWidth.Text = "";
			pictCharView.Clear();
			this.setCharacteristicsLabelValue(0, DrawingView.characteristics.Count);
		}

		public void selectCharacteristics(int index)
		{
			this.selectCharacteristicsBasedOnIndex(index);
		}

		/// <summary>
		/// Same steps as the navigation methods, except the grid selection is left unchanged; index
		/// must be within the list.
		/// </summary>
		private void selectCharacteristicsBasedOnIndex(int index)
		{
			if (DrawingView.characteristics.Count == 0) return;

			var item = DrawingView.characteristics[index];
			var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);

			ClearSelectedAnnotationList();
			AddItemToSelectedAnnotationList(item.Annotation);
			drawingView.SetCurrentPage(item.PageNumber);
			multiDrawingView.ShowDrawingView(drawingView);
			SetPageNavigationUI(item.PageNumber, item.DocumentObject.GetPageCount());
			updateExtractionPanelControlValues(item);
			drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
		}

		void zoomSelectedDrawing()
		{
			if (this.multiDrawingView.DrawingViewCount > 0)
			{
				// Opens only when at least one drawing is open; the dialog's zoom is applied only
				// if it closes with OK.
				zdlg.ShowDialog();
				if (zdlg.ResultOfInteraction == DialogResult.OK)
				{
					drawing.SetZoom(zdlg.Zoom);
				}
            }
            else
            {
				return;
            }		

		}

		void statusBtnZoom_ItemClick(object Sender, ItemClickEventArgs e)
		{
			zoomSelectedDrawing();
		}

		void NavBack_ItemClick(object sender, ItemClickEventArgs e)
		{
			// Tags come from the status-bar buttons: First carries true (go to the start), Prev
			// false. For forward, Last carries true and Next false.
			PageNavigateBack((bool)(e.Item.Tag));
		}

		void NavForward_ItemClick(object sender, ItemClickEventArgs e)
		{
			PageNavigateNext((bool)(e.Item.Tag));
		}

		/// <summary>
		/// Editing the page number in the status bar has no effect.
		/// </summary>
		void BarEditNavSpecify_EditValueChanged(object sender, EventArgs e)
		{
		}

		public void PageNavigateBack(bool upToStart)
		{
			this.PageBack(upToStart);
		}

		public void PageNavigateNext(bool upToEnd)
		{
			this.PageNext(upToEnd);
		}

		public void UpdateCharacteristicHighlights()
		{
			this.UpdateCharacteristic();
		}

		private void PageBack(bool upToStart)
		{
			double zoom = 1;
			var drawingView = this.multiDrawingView.GetActiveDrawingView(ref zoom);
			if (drawingView != null)
			{
				// The view's selection is cleared before the page changes; afterwards the selected
				// characteristic is highlighted again only if it is on the page now shown.
				drawingView.SelectedAnnotations.Clear();
				if (upToStart)
				{
					drawingView.GotoFirstPage();
				}
				else
				{
					drawingView.GotoPreviousPage();
				}
				this.multiDrawingView.ActivedrawingChanged();
				drawingView.Update();
				UpdateCharacteristicHighlights();
			}
		}

		private void PageNext(bool upToEnd)
		{
			double zoom = 1;
			var drawingView = this.multiDrawingView.GetActiveDrawingView(ref zoom);
			if (drawingView != null)
			{
				drawingView.SelectedAnnotations.Clear();
				if (upToEnd)
				{
					drawingView.GotoLastPage();
				}
				else
				{
					drawingView.GotoNextPage();
				}
				this.multiDrawingView.ActivedrawingChanged();
				drawingView.Update();
				UpdateCharacteristicHighlights();
			}
		}

		void UpdateCharacteristic()
		{
			var index = getIndexOfSelectedAnnotationFromList();
			// The index must be a valid position, and the highlight is drawn only when the item's
			// document and page are the ones the view is showing.
			if (index >= 0 && index <= DrawingView.characteristics.Count - 1)
			{
				var item = DrawingView.characteristics[index];

				var drawingView = multiDrawingView.GetDrawingView(item.DocumentObject);
				if (drawingView.GetDoc() == item.DocumentObject && drawingView.GetCurrentPage() == item.PageNumber)
				{
					drawingView.highlightSelectedAnnotation(item.PageNumber, item.Annotation);
				}
			}
		}

		void gridViewBoxCharacteristics_SelectionChanged(object sender, DevExpress.Data.SelectionChangedEventArgs e)
		{
			gridViewBoxCharacteristics.GetSelectedRows();

			// Row handles are turned into positions in the data source, which are used as indexes
			// into DrawingView.characteristics, so the bound list must follow that list's order.
			var indexes = GetDSIndexesOfSelectedItems(this.gridViewBoxCharacteristics);
			int item1 = 0;
			if (indexes != null && indexes.Length > 0)
			{
				DrawingView foundDrawingView;

				foundDrawingView = multiDrawingView.ActiveDrawingView;
				// Every selected row is highlighted in the active view, but only the last selected
				// index becomes the current characteristic.
				foundDrawingView.highlightAnnotationsOfSelectedGridRows(indexes);

				item1 = indexes[indexes.Length - 1];
				var item2 = DrawingView.characteristics[item1];
				if (item2 == null) return;

				foundDrawingView = multiDrawingView.GetDrawingView(item2.DocumentObject);
				foundDrawingView.SetCurrentPage(item2.PageNumber);

				ClearSelectedAnnotationList();
				AddItemToSelectedAnnotationList(item2.Annotation);
				multiDrawingView.ShowDrawingView(foundDrawingView);

				// During auto extract the panel is not refilled from the grid selection.
				if (!IsAutoExtractEnable)
                {
					updateExtractionPanelControlValues(item2);
				}				

				SetExtractionPanelControlsEnabledness();
			}

			// The counter is 1-based: the fourth of ten entries reads "4/10".
			this.setCharacteristicsLabelValue(item1 + 1, DrawingView.characteristics.Count);
		}

		public int[] GetDSIndexesOfSelectedItems(DevExpress.XtraGrid.Views.Grid.GridView view)
		{
			// Converted in place; handles differ from data-source indexes once the grid is sorted
			// or filtered.
			int[] rows = view.GetSelectedRows();
			for (int i = 0; i < rows.Length; i++)
				rows[i] = view.GetDataSourceRowIndex(rows[i]);
			return rows;
		}

		public void selectCharacteristicsFromBoxCharacteristicsGrid(int characteristicsPosition)
		{
			// Begin/EndSelection batch the clear and select, so SelectionChanged fires once with
			// the final state; focusing the row then scrolls it into view.
			this.gridViewBoxCharacteristics.BeginSelection();
			this.gridViewBoxCharacteristics.ClearSelection();
			this.gridViewBoxCharacteristics.SelectRow(characteristicsPosition);
			this.gridViewBoxCharacteristics.EndSelection();
			this.gridViewBoxCharacteristics.FocusedRowHandle = characteristicsPosition;
		}

		void gridViewBoxCharacteristics_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyData == Keys.Delete)
			{
				// Delete removes the selected annotations through the active drawing view.
				this.multiDrawingView.ActiveDrawingView.removeSelectedAnnotations();
			}
		}

		void repositoryZoomTrackBar_EditValueChanged(object sender, EventArgs e)
		{
			// Posting the in-place editor pushes its value to the bar item while the thumb moves,
			// which raises statusTrackZoom_EditValueChanged.
			this.Ribbon.Manager.ActiveEditItemLink.PostEditor();
		}

		void statusTrackZoom_EditValueChanged(object sender, EventArgs e)
		{
			if (updatingZoomBar)
			{
				return;
			}
			// The track value is an index into the zoom table: 7 maps to 2.00, or 200%.
			double zomFactor = GetVisualZoomFromZoomTrackerValue((int)statusTrackZoom.EditValue);
			this.drawing.SetZoom(zomFactor);
			this.Invalidate(true);
		}

		public static double GetVisualZoomFromZoomTrackerValue(int value)
		{
			// Eleven steps from 1% to 1600%; any out-of-range index falls back to 1.0, so -1 or 11
			// gives 100%.
			double[] napp = { 0.01, 0.20, 0.40, 0.60, 0.80, 1.00, 1.50, 2.00, 4.00, 8.00, 16.00 };

			if (value < 0 || value >= napp.Length)
			{
				return 1.0;
			}
			return napp[value];
		}

		public void RefreshStatusBarZoomControls(double? zoomValue)
		{
			RefreshStatusBarZoom(zoomValue);
		}

		void RefreshStatusBarZoom(double? zoomValue)
		{
			// The flag is raised for the whole update so the EditValue writes below do not change
			// the drawing's zoom.
			updatingZoomBar = true;
			if (zoomValue == null)
			{
				statusTrackZoom.EditValue = 0;
				statusTrackZoom.Enabled = false;
				statusBtnZoom.Caption = "1%";
				statusBtnZoom.Enabled = false;
			}
			else
			{
				statusTrackZoom.Enabled = true;
				statusTrackZoom.EditValue = GetZoomTrackerValueFromVisualZoom((double)zoomValue);
				statusBtnZoom.Enabled = true;
				// The caption is the zoom as a percentage with one decimal, so 1.5 shows as 150.0%
				// (formatting follows the current culture).
				statusBtnZoom.Caption = ((double)zoomValue).ToString("p1");
			}
			updatingZoomBar = false;
		}

		public static int GetZoomTrackerValueFromVisualZoom(double visualZoom)
		{
			return GetZoomTrackerValue(visualZoom);
		}

		private static int GetZoomTrackerValue(double visualZoom)
		{
			// Returns the index of the nearest table entry. For 1.2 the gaps are 0.2 to 1.00 and
			// 0.3 to 1.50, so the result is 5. A tie keeps the lower index because only a strictly
			// smaller gap replaces it: 1.25 also gives 5.
			double[] napp = { 0.01, 0.20, 0.40, 0.60, 0.80, 1.00, 1.50, 2.00, 4.00, 8.00, 16.00 };

			int myIndex = 0;
			double myDifference = Math.Abs(visualZoom - napp[myIndex]);

			for (int i = 1; i < napp.Length; ++i)
			{
				double newDifference = Math.Abs(visualZoom - napp[i]);

				if (newDifference < myDifference)
				{
					myDifference = newDifference;
					myIndex = i;
				}
			}
			return myIndex;
		}

		public void SetPageNavigationUI(int pageNum, int totalPages)
		{
			barEditNavSpecify.EditValue = pageNum;
			barEditNavSpecify.Caption = "/" + totalPages;
			// Page 1 of 3 disables First/Prev and enables Next/Last; with 0 of 0, all four are
			// disabled.
			barBtnNavFirst.Enabled = barBtnNavPrev.Enabled = (pageNum > 1);
			barBtnNavNext.Enabled = barBtnNavLast.Enabled = (pageNum < totalPages);
		}

		void barButtonItemAutoExtract_ItemClick(object sender, ItemClickEventArgs e)
        {
			// Without an active drawing neither the tool mode nor the flag changes.
			if (multiDrawingView.ActiveDrawingView != null)
            {
				SetToolMode(ToolMode.e_custom);
				this.isAutoExtractEnable = true;
			}
		}

		void textEditLeft_EditValueChanged(object sender, EventArgs e)
		{
			try
			{
				var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
				if (item != null)
				{
					// Parse throws on empty or non-integer text, and the catch drops the edit; the
					// same holds in the three handlers below.
					item.Left = Int32.Parse(this.textEditLeft.Text);

					updateAnnotation(item);

					this.boxCharacteristicsBindingSource.ResetBindings(false);
				}
			}
			catch (Exception)
			{

			}

		}

		void textEditTop_EditValueChanged(object sender, EventArgs e)
		{
			try
			{
				var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
				if (item != null)
				{
					item.Top = Int32.Parse(this.textEditTop.Text);

					updateAnnotation(item);
					this.boxCharacteristicsBindingSource.ResetBindings(false);
				}
			}
			catch (Exception)
			{

			}

		}

		void textEditWidth_EditValueChanged(object sender, EventArgs e)
		{
			try
			{
				var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
				if (item != null)
				{
					item.Right = Int32.Parse(this.textEditWidth.Text);

					updateAnnotation(item);
					this.boxCharacteristicsBindingSource.ResetBindings(false);
				}
			}
			catch (Exception)
			{

			}

		}

		void textEditHeight_EditValueChanged(object sender, EventArgs e)
		{
			try
			{
				var item = DrawingView.characteristics.Find(x => x.Annotation == this.GetSelectedAnnotationItemFromList());
				if (item != null)
				{
					item.Bottom = Int32.Parse(this.textEditHeight.Text);

					updateAnnotation(item);
					this.boxCharacteristicsBindingSource.ResetBindings(false);
				}
			}
			catch (Exception)
			{

			}

		}

		/// <summary>
		/// Does nothing during auto extract or for an invalid annotation. Otherwise the annotation
		/// is removed, resized and pushed back on its own page, and the image is
		/// captured again.
		/// </summary>
		private void updateAnnotation(BoxCharacteristics chr)
		{
			if (chr.Annotation != null && chr.Annotation.IsValid() && !this.IsAutoExtractEnable)
			{
				Annot annot = chr.Annotation;
				DrawingView pdfViewCtrl = this.multiDrawingView.GetDrawingView(chr.DocumentObject);

				Rect annotRect = annot.GetRect();

				PDFDoc doc = chr.DocumentObject;
				Page page = doc.GetPage(chr.PageNumber);

				// The stored integers become the new rectangle: Left→x1, Top→y1, Right→x2,
				// Bottom→y2.
				annotRect.x1 = Convert.ToDouble(chr.Left);
				annotRect.y1 = Convert.ToDouble(chr.Top);
				annotRect.x2 = Convert.ToDouble(chr.Right);
				annotRect.y2 = Convert.ToDouble(chr.Bottom);

				// The annotation is taken off the page before its rectangle changes and then put
				// back in front, so the page's annotation list holds the resized box.
				page.AnnotRemove(chr.Annotation);

				chr.Annotation.SetRect(annotRect);
				page.AnnotPushFront(chr.Annotation);

				((PDFViewCtrl)pdfViewCtrl).Update(chr.Annotation.GetRect());
				pdfViewCtrl.Update();

				// The stored fields are reread from the rectangle, and Width/Height are derived
				// from it; for x1=10, x2=25 the width is 15.
				chr.Left = Convert.ToInt32(annotRect.x1);
				chr.Top = Convert.ToInt32(annotRect.y1);
				chr.Right = Convert.ToInt32(annotRect.x2);
				chr.Bottom = Convert.ToInt32(annotRect.y2);
				chr.Height = Convert.ToInt32(annotRect.Height());
				chr.Width = Convert.ToInt32(annotRect.Width());

				// The document is locked while the region is rendered, and unlocked in finally so
				// an exception during capture does not leave it locked.
				doc.Lock();
				Bitmap b;
				try
				{
					b = DrawingView.CaptureRegion(doc, page, annotRect.x1, annotRect.y1, annotRect.x2, annotRect.y2);
				}
				finally
				{
					doc.Unlock();
				}

				this.pictCharView.DisplayFromBitmap(b);
				chr.Img = b;

			}
		}

		public void SetExtractionPanelControlsEnabledness()
		{
			this.SetExtractionPanelControls();
		}

		private void SetExtractionPanelControls()
		{
			// Turns the whole extraction panel on or off through its top-level controls, whose
			// children follow the container's Enabled state.
			if (DrawingView.characteristics.Count < 1)
			{

				foreach (Control control in dockPanelExtraction.Controls)
				{
					if (control != null)
					{
						control.Enabled = false;
					}
				}
				setCharacteristicsLabelValue(0, 0);
				return;
			}

			foreach (Control control in dockPanelExtraction.Controls)
			{
				if (control != null)
				{
					control.Enabled = true;
				}
			}
		}

		private void insertGDTControl_InsertCharacterEvent(object source, EventArgs e, char charToInsert)
		{
			// Replaces the entire value with the single chosen symbol; the value field's change
			// handler then stores it on the selected characteristic.
			textEditValue.Text = charToInsert.ToString();
		}

		private void btnInsertSymbol_Click(object sender, EventArgs e)
		{
			// The symbol control is refreshed for the given font before the hidden floating panel
			// is shown.
			this.insertGDTControl.UpdateGDTStatus("Arial Unicode MS");
			dockPanelInsertSymbol.Show();
		}

		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			// While a drawing is active, Escape is always consumed; it switches from the
			// box-drawing tool back to pan, and in any other tool mode it does nothing.
			if (keyData == Keys.Escape && multiDrawingView.ActiveViewIndex >= 0)
			{
				if (multiDrawingView.ActiveDrawingView != null &&
						multiDrawingView.ActiveDrawingView.GetToolMode() == ToolMode.e_custom)
					multiDrawingView.ActiveDrawingView.SetToolMode(ToolMode.e_pan);
				return true;
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}

		private void ImageAndBoxFileCreation(List<BoxCharacteristics> boxCharacteristics, string destinationPath,
			ref int fontNumberCount, string doc, ref List<string> imagefiles, ref List<string> boxfiles, ref List<string> fontNameList)
		{
			if (boxCharacteristics != null && boxCharacteristics.Count > 0)
			{
				// One image and box file pair per non-empty group, named with the shared counter
				// and the rotation, as in "Drawing.UnknownFont3.e_180".
				fontNumberCount = fontNumberCount + 1;
				fontNameList.Add("UnknownFont" + fontNumberCount.ToString() + "." + boxCharacteristics[0].PageRotation.ToString());
				// The rotation of this group is stored in the helper's static field before
				// GenerateImageFile runs.
				TrainableOCRHelper.rotation = boxCharacteristics[0].PageRotation;
				string imageNameWithoutExtn = Path.GetFileNameWithoutExtension(doc) + ".UnknownFont" + fontNumberCount.ToString() + "." + boxCharacteristics[0].PageRotation.ToString();
				string filename = imageNameWithoutExtn + ".tif";
				var img = 
					TrainableOCRHelper.GenerateImageFile(boxCharacteristics[0].DocumentObject, Path.Combine(destinationPath, filename));

				imagefiles.Add(filename);

                string fileName1 = Path.GetFileNameWithoutExtension(doc) + ".UnknownFont" + fontNumberCount.ToString() + "." + boxCharacteristics[0].PageRotation.ToString();
                string filename1 = fileName1 + ".box";
                using (StreamWriter writer = new StreamWriter(Path.Combine(destinationPath, filename1), false, new System.Text.UTF8Encoding(false)))
				{
					foreach (BoxCharacteristics boxCharacteristic in boxCharacteristics)
					{
						// Each box is converted from page coordinates to image pixels using the
						// page's media box and the generated image size.
						var bMediaBox = boxCharacteristic.DocumentObject.GetPage(boxCharacteristic.PageNumber).GetMediaBox();
						double origPageHeight = bMediaBox.Height();
						double origPageWidth = bMediaBox.Width();

						int x = 0, y = 0, x2 = 0, y2 = 0;
						double scaleX = 0.0;
						double scaleY = 0.0;
						double rotatePageHeight = 0.0;
						double rotatePageWidth = 0.0;

						// The branches are mutually exclusive. At 0° the box is used as is: for a
						// 612-point-wide page and a 1224-pixel image, scaleX is 2 and Left 100
						// becomes x 200.
						if (boxCharacteristic.PageRotation == Rotate.e_0)
						{
							rotatePageHeight = origPageHeight;
							rotatePageWidth = origPageWidth;

							x = boxCharacteristic.Left;
							y = boxCharacteristic.Top;
							x2 = boxCharacteristic.Right;
							y2 = boxCharacteristic.Bottom;

							scaleX = (double)img.Width/ (double)rotatePageWidth;
							scaleY = (double)img.Height / (double)rotatePageHeight;
						}
						// At 90° the page's width and height swap: x comes from Top, and y is the
						// rotated height minus Right. For a 612-wide page with Right 300, y is
						// 312.
						if (boxCharacteristic.PageRotation == Rotate.e_90)
						{
							rotatePageHeight = origPageWidth;
							rotatePageWidth = origPageHeight;

							x = boxCharacteristic.Top;
							y = (int)(rotatePageHeight - boxCharacteristic.Right);
							x2 = boxCharacteristic.Bottom;
							y2 = (int)(rotatePageHeight - boxCharacteristic.Left);

							scaleX = (double)img.Width / (double)rotatePageWidth;
							scaleY = (double)img.Height / (double)rotatePageHeight;
						}

						if (boxCharacteristic.PageRotation == Rotate.e_180)
						{
							rotatePageHeight = origPageHeight;
							rotatePageWidth = origPageWidth;

							//transformation to make the left side of image file to correspond properly to left portion of the annotation rect while drawing
							x = (int)(rotatePageWidth - boxCharacteristic.Right);
							// At 180° both axes are mirrored, and Right/Left and Bottom/Top trade
							// places so that x is still the smaller edge.
							y = (int)(rotatePageHeight - boxCharacteristic.Bottom);
							x2 = (int)(rotatePageWidth - boxCharacteristic.Left);
							y2 = (int)(rotatePageHeight - boxCharacteristic.Top);

							scaleX = (double)img.Width / (double)rotatePageWidth;
							scaleY = (double)img.Height / (double)rotatePageHeight;
						}

						if (boxCharacteristic.PageRotation == Rotate.e_270)
						{
							rotatePageHeight = origPageWidth;
							rotatePageWidth = origPageHeight;

							// At 270° width and height swap as at 90°, but the mirroring is
							// applied to x instead of y.
							x = (int)(rotatePageWidth - boxCharacteristic.Bottom);
							y = boxCharacteristic.Left;
							x2 = (int)(rotatePageWidth - boxCharacteristic.Top);
							y2 = boxCharacteristic.Right;

							scaleX = (double)img.Width / (double)rotatePageWidth;
							scaleY = (double)img.Height / (double)rotatePageHeight;
						}
						// Each line is "value x y x2 y2 page", and the 1-based page number becomes
						// a 0-based index, so page 1 is written as 0.
						string boxCharacteristicsLine = string.Format("{0} {1} {2} {3} {4} {5}", boxCharacteristic.Value,
							Convert.ToInt32(x * scaleX), Convert.ToInt32(y * scaleY), Convert.ToInt32(x2 * scaleX), Convert.ToInt32(y2 * scaleY), boxCharacteristic.PageNumber - 1);
						writer.WriteLine(boxCharacteristicsLine);
					}

					boxfiles.Add(filename1);
				}
			}
        }

		public void setCharacteristicsLabelValue(int currentCharacteristics, int totalCharacteristics)
		{
			// Shown as current/total, as in "3/10".
			this.labelControlCharacteristicsNumber.Text = currentCharacteristics.ToString() + "/" + totalCharacteristics.ToString();
		}

		public void showDrawingPopup(System.Drawing.Point location)
		{
			this.drawingMenu.ShowPopup(location);
		}

		public static string NormalizePath(string path)
		{
			// Two spellings of the same folder then compare equal: "C:\Data\TrainableOCR\" and
			// "c:\data\trainableocr" both become "C:\DATA\TRAINABLEOCR".
			return Path.GetFullPath(new Uri(path).LocalPath)
					   .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
					   .ToUpperInvariant();
		}
	}
}
