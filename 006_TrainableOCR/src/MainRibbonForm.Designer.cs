using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraBars.Docking;
using DevExpress.XtraLayout;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Views.Grid;
using BelnoVio.Presentation;
using lang = BelnoVio.lang;

namespace TrainableOCR
{
	partial class MainRibbonForm
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		private DevExpress.XtraBars.Ribbon.RibbonControl Ribbon;
		private DevExpress.XtraBars.Ribbon.RibbonPage rbPageHome;
		private DevExpress.XtraBars.Ribbon.RibbonPageGroup rbPageGroupGeneral;
		private DevExpress.XtraBars.Ribbon.RibbonStatusBar ribbonStatusBar;
		private DevExpress.Utils.ImageCollection largeImageIcons;
		private DevExpress.Utils.ImageCollection smallImageIcons;
		private DevExpress.XtraBars.BarButtonItem barBtnExtract;
		private DevExpress.XtraBars.BarButtonItem barBtnSave;
		private DevExpress.XtraBars.BarButtonItem barBtnAddDrawing;
		private DevExpress.XtraBars.BarButtonItem barBtnRemoveDrawing;
		private BarButtonItem barBtnRotateClockwise, barBtnRotateCounterClockwise;
		private DevExpress.XtraBars.Ribbon.RibbonPageGroup rbnPageGrpDrawing;
		private BarButtonItem barBtnFitWidth, barBtnFitHeight, barBtnFitPage, barBtnZoom, barBtnZoomHundred, barBtnZoomIn, barBtnZoomOut;
		private DevExpress.XtraBars.Ribbon.RibbonPageGroup rbnPageGrpView;
		private BarButtonItem barBtnPan, barBtnZoomToArea;
		private BarButtonGroup grpNavigateBack;
		private BarButtonItem barBtnNavFirst, barBtnNavPrev;
		private BarEditItem barEditNavSpecify;
		private RepositoryItemTextEdit repositoryIntegerEdit;
		private BarButtonGroup grpNavigateForward;
		private BarButtonItem barBtnNavNext, barBtnNavLast;
		private BarButtonItem statusBtnFitAll, statusBtnZoom;
		private BarEditItem statusTrackZoom;
		private RepositoryItemZoomTrackBar repositoryZoomTrackBar;
		private DevExpress.XtraBars.Ribbon.ApplicationMenu ixAppMenu;
		private BarButtonItem appMnuAddDrawing, appMnuSave, appMnuHelp;
		private DockManager dockManagerMainForm;
		private DevExpress.XtraBars.Docking.DockPanel dockPanelExtraction;
		private DevExpress.XtraBars.Docking.ControlContainer dockPanel1_Container;

		private GdPicture9.GdViewer pictCharView;
		private DevExpress.XtraLayout.LayoutControl layoutControlBoxEditFields;
		private DevExpress.XtraLayout.LayoutControlGroup layoutControlGrpBoxInputFields;
		private DevExpress.XtraEditors.TextEdit textEditValue;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItemHeight;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItemValue;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItemLeftValue;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItemTopValue;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItemWidthValue;
		private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
		private SimpleButton btnLast;
		private SimpleButton btnNext;
		private SimpleButton btnPrev;
		private SimpleButton btnFirst;
		private LayoutControlItem layoutControlItem1;
		private LayoutControlItem layoutControlItem2;
		private LayoutControlItem layoutControlItem3;
		private LayoutControlItem layoutControlItem4;
		private DockPanel dockPanelBoxCharacteristics;
		private ControlContainer controlContainer1;
		private DevExpress.XtraGrid.GridControl gridBoxCharacteristics;
		private GridView gridViewBoxCharacteristics;
		private DevExpress.XtraGrid.Columns.GridColumn gridColumnValue;
		private DevExpress.XtraGrid.Columns.GridColumn gridColumnLeft;
		private DevExpress.XtraGrid.Columns.GridColumn gridColumnTop;
		private DevExpress.XtraGrid.Columns.GridColumn gridColumnWidth;
		private DevExpress.XtraGrid.Columns.GridColumn gridColumnHeight;
		private BindingSource boxCharacteristicsBindingSource;
		private BindingSource boxCharacteristicsBindingSource1;
		private BarButtonItem barButtonItemAutoExtract;
		private SpinEdit textEditLeft;
		private SpinEdit textEditTop;
		private SpinEdit textEditWidth;
		private SpinEdit textEditHeight;
		private DockPanel dockPanelInsertSymbol;
		private ControlContainer controlContainer2;
		private InsertGDTControl insertGDTControl;
		private SimpleButton btnInsertSymbol;
		private LayoutControlItem layoutControlItemInsertSymbol;
		private EmptySpaceItem emptySpaceItem2;
		private EmptySpaceItem emptySpaceItem3;
		private LabelControl labelControlCharacteristicsNumber;
		private LayoutControlItem layoutControlItemCharacteristicsLabel;
		private EmptySpaceItem emptySpaceItem4;
		private PopupMenu drawingMenu;
		private BarButtonItem ctxBtnExtract;
		private PopupMenu zoomMenu;
		private BarButtonItem ctxBtnAutoExtract;
		private BarButtonItem ctxBtnPan;
		private BarButtonItem ctxZoomMenu;
		private BarButtonItem ctxBtnZoomIn;
		private BarButtonItem ctxBtnZoomOut;
		private BarButtonItem ctxBtnZoomToArea;
		private BarButtonItem ctxBtnFitPage;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainRibbonForm));
			this.Ribbon = new DevExpress.XtraBars.Ribbon.RibbonControl();
			this.ixAppMenu = new DevExpress.XtraBars.Ribbon.ApplicationMenu(this.components);
			this.appMnuAddDrawing = new DevExpress.XtraBars.BarButtonItem();
			this.appMnuSave = new DevExpress.XtraBars.BarButtonItem();
			this.appMnuHelp = new DevExpress.XtraBars.BarButtonItem();
			this.smallImageIcons = new DevExpress.Utils.ImageCollection(this.components);
			this.barBtnExtract = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnSave = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnAddDrawing = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnRemoveDrawing = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnRotateClockwise = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnRotateCounterClockwise = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnFitWidth = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnFitHeight = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnFitPage = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnZoom = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnZoomHundred = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnZoomIn = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnZoomOut = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnPan = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnZoomToArea = new DevExpress.XtraBars.BarButtonItem();
			this.grpNavigateBack = new DevExpress.XtraBars.BarButtonGroup();
			this.barBtnNavFirst = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnNavPrev = new DevExpress.XtraBars.BarButtonItem();
			this.barEditNavSpecify = new DevExpress.XtraBars.BarEditItem();
			this.repositoryIntegerEdit = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
			this.grpNavigateForward = new DevExpress.XtraBars.BarButtonGroup();
			this.barBtnNavNext = new DevExpress.XtraBars.BarButtonItem();
			this.barBtnNavLast = new DevExpress.XtraBars.BarButtonItem();
			this.statusBtnFitAll = new DevExpress.XtraBars.BarButtonItem();
			this.statusBtnZoom = new DevExpress.XtraBars.BarButtonItem();
			this.statusTrackZoom = new DevExpress.XtraBars.BarEditItem();
			this.repositoryZoomTrackBar = new DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar();
			this.barButtonItemAutoExtract = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnExtract = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnAutoExtract = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnPan = new DevExpress.XtraBars.BarButtonItem();
			this.ctxZoomMenu = new DevExpress.XtraBars.BarButtonItem();
			this.zoomMenu = new DevExpress.XtraBars.PopupMenu(this.components);
			this.ctxBtnZoomIn = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnZoomOut = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnZoomToArea = new DevExpress.XtraBars.BarButtonItem();
			this.ctxBtnFitPage = new DevExpress.XtraBars.BarButtonItem();
			this.largeImageIcons = new DevExpress.Utils.ImageCollection(this.components);
			this.rbPageHome = new DevExpress.XtraBars.Ribbon.RibbonPage();
			this.rbPageGroupGeneral = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			this.rbnPageGrpDrawing = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			this.rbnPageGrpView = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			this.ribbonStatusBar = new DevExpress.XtraBars.Ribbon.RibbonStatusBar();
			this.dockManagerMainForm = new DevExpress.XtraBars.Docking.DockManager(this.components);
			this.dockPanelInsertSymbol = new DevExpress.XtraBars.Docking.DockPanel();
			this.controlContainer2 = new DevExpress.XtraBars.Docking.ControlContainer();
			this.insertGDTControl = new BelnoVio.Presentation.InsertGDTControl();
			this.dockPanelExtraction = new DevExpress.XtraBars.Docking.DockPanel();
			this.dockPanel1_Container = new DevExpress.XtraBars.Docking.ControlContainer();
			this.layoutControlBoxEditFields = new DevExpress.XtraLayout.LayoutControl();
			this.labelControlCharacteristicsNumber = new DevExpress.XtraEditors.LabelControl();
			this.btnInsertSymbol = new DevExpress.XtraEditors.SimpleButton();
			this.btnLast = new DevExpress.XtraEditors.SimpleButton();
			this.btnNext = new DevExpress.XtraEditors.SimpleButton();
			this.btnPrev = new DevExpress.XtraEditors.SimpleButton();
			this.btnFirst = new DevExpress.XtraEditors.SimpleButton();
			this.textEditValue = new DevExpress.XtraEditors.TextEdit();
			this.textEditLeft = new DevExpress.XtraEditors.SpinEdit();
			this.textEditTop = new DevExpress.XtraEditors.SpinEdit();
			this.textEditWidth = new DevExpress.XtraEditors.SpinEdit();
			this.textEditHeight = new DevExpress.XtraEditors.SpinEdit();
			this.layoutControlGrpBoxInputFields = new DevExpress.XtraLayout.LayoutControlGroup();
			this.layoutControlItemHeight = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItemValue = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItemLeftValue = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItemTopValue = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItemWidthValue = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem3 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem4 = new DevExpress.XtraLayout.LayoutControlItem();
			this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.layoutControlItemInsertSymbol = new DevExpress.XtraLayout.LayoutControlItem();
			this.emptySpaceItem2 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.emptySpaceItem3 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.layoutControlItemCharacteristicsLabel = new DevExpress.XtraLayout.LayoutControlItem();
			this.emptySpaceItem4 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.pictCharView = new GdPicture9.GdViewer();
			this.dockPanelBoxCharacteristics = new DevExpress.XtraBars.Docking.DockPanel();
			this.controlContainer1 = new DevExpress.XtraBars.Docking.ControlContainer();
			this.gridBoxCharacteristics = new DevExpress.XtraGrid.GridControl();
			this.boxCharacteristicsBindingSource = new BindingSource(this.components);
			this.gridViewBoxCharacteristics = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gridColumnValue = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gridColumnLeft = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gridColumnTop = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gridColumnWidth = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gridColumnHeight = new DevExpress.XtraGrid.Columns.GridColumn();
			this.boxCharacteristicsBindingSource1 = new BindingSource(this.components);
			this.drawingMenu = new DevExpress.XtraBars.PopupMenu(this.components);
			((System.ComponentModel.ISupportInitialize)(this.Ribbon)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ixAppMenu)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.smallImageIcons)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryIntegerEdit)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryZoomTrackBar)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zoomMenu)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.largeImageIcons)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dockManagerMainForm)).BeginInit();
			this.dockPanelInsertSymbol.SuspendLayout();
			this.controlContainer2.SuspendLayout();
			this.dockPanelExtraction.SuspendLayout();
			this.dockPanel1_Container.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlBoxEditFields)).BeginInit();
			this.layoutControlBoxEditFields.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.textEditValue.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditLeft.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditTop.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditWidth.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditHeight.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlGrpBoxInputFields)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemHeight)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemValue)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemLeftValue)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemTopValue)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemWidthValue)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemInsertSymbol)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemCharacteristicsLabel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).BeginInit();
			this.dockPanelBoxCharacteristics.SuspendLayout();
			this.controlContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridBoxCharacteristics)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.boxCharacteristicsBindingSource)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewBoxCharacteristics)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.boxCharacteristicsBindingSource1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.drawingMenu)).BeginInit();
			this.SuspendLayout();
			// 
			// Ribbon
			// 
			this.Ribbon.ApplicationButtonDropDownControl = this.ixAppMenu;
			this.Ribbon.ApplicationIcon = global::BelnoVio.Properties.Resources.SW_Inspection_32x;
			// 
			// 
			// 
			this.Ribbon.ExpandCollapseItem.Id = 0;
			this.Ribbon.Images = this.smallImageIcons;
			this.Ribbon.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.Ribbon.ExpandCollapseItem,
            this.barBtnExtract,
            this.barBtnSave,
            this.barBtnAddDrawing,
            this.barBtnRemoveDrawing,
            this.barBtnRotateClockwise,
            this.barBtnRotateCounterClockwise,
            this.barBtnFitWidth,
            this.barBtnFitHeight,
            this.barBtnFitPage,
            this.barBtnZoom,
            this.barBtnZoomHundred,
            this.barBtnZoomIn,
            this.barBtnZoomOut,
            this.barBtnPan,
            this.barBtnZoomToArea,
            this.grpNavigateBack,
            this.barBtnNavFirst,
            this.barBtnNavPrev,
            this.barEditNavSpecify,
            this.grpNavigateForward,
            this.barBtnNavNext,
            this.barBtnNavLast,
            this.statusBtnFitAll,
            this.statusBtnZoom,
            this.statusTrackZoom,
            this.appMnuAddDrawing,
            this.appMnuSave,
            this.appMnuHelp,
            this.barButtonItemAutoExtract,
            this.ctxBtnExtract,
            this.ctxBtnAutoExtract,
            this.ctxBtnPan,
            this.ctxZoomMenu,
            this.ctxBtnZoomIn,
            this.ctxBtnZoomOut,
            this.ctxBtnZoomToArea,
            this.ctxBtnFitPage});
			this.Ribbon.LargeImages = this.largeImageIcons;
			this.Ribbon.Location = new System.Drawing.Point(0, 0);
			this.Ribbon.MaxItemId = 38;
			this.Ribbon.Name = "Ribbon";
			this.Ribbon.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.rbPageHome});
			this.Ribbon.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryIntegerEdit,
            this.repositoryZoomTrackBar});
			this.Ribbon.Size = new System.Drawing.Size(1103, 144);
			this.Ribbon.StatusBar = this.ribbonStatusBar;
			// 
			// ixAppMenu
			// 
			this.ixAppMenu.ItemLinks.Add(this.appMnuAddDrawing);
			this.ixAppMenu.ItemLinks.Add(this.appMnuSave);
			this.ixAppMenu.ItemLinks.Add(this.appMnuHelp);
			this.ixAppMenu.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription;
			this.ixAppMenu.Name = "ixAppMenu";
			this.ixAppMenu.Ribbon = this.Ribbon;
			// 
			// appMnuAddDrawing
			// 
			this.appMnuAddDrawing.Caption = lang.AppStrings.txtAddDrawing;
			this.appMnuAddDrawing.Id = 26;
			this.appMnuAddDrawing.LargeImageIndex = 11;
			this.appMnuAddDrawing.Name = "appMnuAddDrawing";
			this.appMnuAddDrawing.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.DropDownMenuItemClickEventHandler);
			// 
			// appMnuSave
			// 
			this.appMnuSave.Caption = lang.AppStrings.txtSave;
			this.appMnuSave.Id = 27;
			this.appMnuSave.LargeImageIndex = 6;
			this.appMnuSave.Name = "appMnuSave";
			this.appMnuSave.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnSave_ItemClick);
			// 
			// appMnuHelp
			// 
			this.appMnuHelp.Caption = lang.AppStrings.txtHelp;
			this.appMnuHelp.Id = 28;
			this.appMnuHelp.LargeImageIndex = 10;
			this.appMnuHelp.Name = "appMnuHelp";
			// 
			// smallImageIcons
			// 
			this.smallImageIcons.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("smallImageIcons.ImageStream")));
			this.smallImageIcons.Images.SetKeyName(0, "Image-Add.png");
			this.smallImageIcons.Images.SetKeyName(1, "Image-Remove.png");
			this.smallImageIcons.Images.SetKeyName(2, "View-Fit To Window.png");
			this.smallImageIcons.Images.SetKeyName(3, "View-Page Width.png");
			this.smallImageIcons.Images.SetKeyName(4, "Row Height.png");
			this.smallImageIcons.Images.SetKeyName(5, "mm-First.png");
			this.smallImageIcons.Images.SetKeyName(6, "mm-Last.png");
			this.smallImageIcons.Images.SetKeyName(7, "mm-Play.png");
			this.smallImageIcons.Images.SetKeyName(8, "mm-Previous.png");
			this.smallImageIcons.Images.SetKeyName(9, "Zoom.png");
			this.smallImageIcons.Images.SetKeyName(10, "Zoom2Selection.png");
			this.smallImageIcons.Images.SetKeyName(11, "Zoom-In.png");
			this.smallImageIcons.Images.SetKeyName(12, "Zoom-Out.png");
			this.smallImageIcons.Images.SetKeyName(13, "Pan.png");
			this.smallImageIcons.Images.SetKeyName(14, "addballooncolor.png");
			// 
			// barBtnExtract
			// 
			this.barBtnExtract.Caption = lang.AppStrings.txtExtract;
			this.barBtnExtract.Id = 1;
			this.barBtnExtract.LargeImageIndex = 0;
			this.barBtnExtract.Name = "barBtnExtract";
			this.barBtnExtract.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnExtract.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnExtract_ItemClick);
			// 
			// barBtnSave
			// 
			this.barBtnSave.Caption = lang.AppStrings.txtSave;
			this.barBtnSave.Id = 2;
			this.barBtnSave.LargeImageIndex = 6;
			this.barBtnSave.Name = "barBtnSave";
			this.barBtnSave.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnSave.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnSave_ItemClick);
			// 
			// barBtnAddDrawing
			// 
			this.barBtnAddDrawing.Caption = lang.AppStrings.txtAddDrawing;
			this.barBtnAddDrawing.Id = 3;
			this.barBtnAddDrawing.ImageIndex = 0;
			this.barBtnAddDrawing.Name = "barBtnAddDrawing";
			this.barBtnAddDrawing.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.DropDownMenuItemClickEventHandler);
			// 
			// barBtnRemoveDrawing
			// 
			this.barBtnRemoveDrawing.Caption = lang.AppStrings.txtRemoveDrawing;
			this.barBtnRemoveDrawing.Id = 4;
			this.barBtnRemoveDrawing.ImageIndex = 1;
			this.barBtnRemoveDrawing.Name = "barBtnRemoveDrawing";
			this.barBtnRemoveDrawing.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.DropDownMenuItemClickEventHandler);
			// 
			// barBtnRotateClockwise
			// 
			this.barBtnRotateClockwise.Caption = lang.AppStrings.txtRotateClockwise;
			this.barBtnRotateClockwise.Id = 5;
			this.barBtnRotateClockwise.LargeImageIndex = 8;
			this.barBtnRotateClockwise.Name = "barBtnRotateClockwise";
			this.barBtnRotateClockwise.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnRotateClockwise.Tag = true;
			this.barBtnRotateClockwise.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.RotateDrawingItemClickEventHandler);
			// 
			// barBtnRotateCounterClockwise
			// 
			this.barBtnRotateCounterClockwise.Caption = lang.AppStrings.txtRotateCounterClockwise;
			this.barBtnRotateCounterClockwise.Id = 6;
			this.barBtnRotateCounterClockwise.LargeImageIndex = 7;
			this.barBtnRotateCounterClockwise.Name = "barBtnRotateCounterClockwise";
			this.barBtnRotateCounterClockwise.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnRotateCounterClockwise.Tag = false;
			this.barBtnRotateCounterClockwise.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.RotateDrawingItemClickEventHandler);
			// 
			// barBtnFitWidth
			// 
			this.barBtnFitWidth.Caption = lang.AppStrings.txtFitWidth;
			this.barBtnFitWidth.Id = 7;
			this.barBtnFitWidth.ImageIndex = 3;
			this.barBtnFitWidth.Name = "barBtnFitWidth";
			this.barBtnFitWidth.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnFitWidth_ItemClick);
			// 
			// barBtnFitHeight
			// 
			this.barBtnFitHeight.Caption = lang.AppStrings.txtFitHeight;
			this.barBtnFitHeight.Id = 8;
			this.barBtnFitHeight.ImageIndex = 4;
			this.barBtnFitHeight.Name = "barBtnFitHeight";
			this.barBtnFitHeight.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnFitHeight_ItemClick);
			// 
			// barBtnFitPage
			// 
			this.barBtnFitPage.Caption = lang.AppStrings.txtFitPage;
			this.barBtnFitPage.Id = 9;
			this.barBtnFitPage.ImageIndex = 2;
			this.barBtnFitPage.Name = "barBtnFitPage";
			this.barBtnFitPage.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnFitPage_ItemClick);
			// 
			// barBtnZoom
			// 
			this.barBtnZoom.Caption = lang.AppStrings.txtZoom;
			this.barBtnZoom.Id = 10;
			this.barBtnZoom.LargeImageIndex = 2;
			this.barBtnZoom.Name = "barBtnZoom";
			this.barBtnZoom.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnZoom.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoom_ItemClick);
			// 
			// barBtnZoomHundred
			// 
			this.barBtnZoomHundred.Caption = lang.AppStrings.txtZoom100;
			this.barBtnZoomHundred.Id = 11;
			this.barBtnZoomHundred.LargeImageIndex = 1;
			this.barBtnZoomHundred.Name = "barBtnZoomHundred";
			this.barBtnZoomHundred.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnZoomHundred.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomHundred_ItemClick);
			// 
			// barBtnZoomIn
			// 
			this.barBtnZoomIn.Caption = lang.AppStrings.txtZoomIn;
			this.barBtnZoomIn.Id = 12;
			this.barBtnZoomIn.LargeImageIndex = 4;
			this.barBtnZoomIn.Name = "barBtnZoomIn";
			this.barBtnZoomIn.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnZoomIn.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomIn_ItemClick);
			// 
			// barBtnZoomOut
			// 
			this.barBtnZoomOut.Caption = lang.AppStrings.txtZoomOut;
			this.barBtnZoomOut.Id = 13;
			this.barBtnZoomOut.LargeImageIndex = 5;
			this.barBtnZoomOut.Name = "barBtnZoomOut";
			this.barBtnZoomOut.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnZoomOut.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomOut_ItemClick);
			// 
			// barBtnPan
			// 
			this.barBtnPan.Caption = lang.AppStrings.txtPan;
			this.barBtnPan.Id = 14;
			this.barBtnPan.LargeImageIndex = 9;
			this.barBtnPan.Name = "barBtnPan";
			this.barBtnPan.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnPan.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnPan_ItemClick);
			// 
			// barBtnZoomToArea
			// 
			this.barBtnZoomToArea.Caption = lang.AppStrings.txtZoomToArea;
			this.barBtnZoomToArea.Id = 15;
			this.barBtnZoomToArea.LargeImageIndex = 3;
			this.barBtnZoomToArea.Name = "barBtnZoomToArea";
			this.barBtnZoomToArea.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barBtnZoomToArea.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomToArea_ItemClick);
			// 
			// grpNavigateBack
			// 
			this.grpNavigateBack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.grpNavigateBack.Caption = lang.AppStrings.txtNavigateBack;
			this.grpNavigateBack.Id = 16;
			this.grpNavigateBack.ItemLinks.Add(this.barBtnNavFirst);
			this.grpNavigateBack.ItemLinks.Add(this.barBtnNavPrev);
			this.grpNavigateBack.Name = "grpNavigateBack";
			// 
			// barBtnNavFirst
			// 
			this.barBtnNavFirst.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.barBtnNavFirst.Caption = lang.AppStrings.txtFirst;
			this.barBtnNavFirst.Hint = lang.AppStrings.txtFirstPageHint;
			this.barBtnNavFirst.Id = 17;
			this.barBtnNavFirst.ImageIndex = 5;
			this.barBtnNavFirst.Name = "barBtnNavFirst";
			this.barBtnNavFirst.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText;
			this.barBtnNavFirst.Tag = true;
			this.barBtnNavFirst.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.NavBack_ItemClick);
			// 
			// barBtnNavPrev
			// 
			this.barBtnNavPrev.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.barBtnNavPrev.Caption = lang.AppStrings.txtPrevious;
			this.barBtnNavPrev.Description = lang.AppStrings.txtPrevPageHint;
			this.barBtnNavPrev.Id = 18;
			this.barBtnNavPrev.ImageIndex = 8;
			this.barBtnNavPrev.Name = "barBtnNavPrev";
			this.barBtnNavPrev.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText;
			this.barBtnNavPrev.Tag = false;
			this.barBtnNavPrev.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.NavBack_ItemClick);
			// 
			// barEditNavSpecify
			// 
			this.barEditNavSpecify.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.barEditNavSpecify.CanOpenEdit = false;
			this.barEditNavSpecify.CaptionAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.barEditNavSpecify.Edit = this.repositoryIntegerEdit;
			this.barEditNavSpecify.EditValue = "0";
			this.barEditNavSpecify.Id = 19;
			this.barEditNavSpecify.Name = "barEditNavSpecify";
			this.barEditNavSpecify.EditValueChanged += new System.EventHandler(this.BarEditNavSpecify_EditValueChanged);
			// 
			// repositoryIntegerEdit
			// 
			this.repositoryIntegerEdit.AutoHeight = false;
			this.repositoryIntegerEdit.Mask.EditMask = "f0";
			this.repositoryIntegerEdit.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
			this.repositoryIntegerEdit.Name = "repositoryIntegerEdit";
			// 
			// grpNavigateForward
			// 
			this.grpNavigateForward.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.grpNavigateForward.Caption = lang.AppStrings.txtNavigateForward;
			this.grpNavigateForward.Id = 20;
			this.grpNavigateForward.ItemLinks.Add(this.barBtnNavNext);
			this.grpNavigateForward.ItemLinks.Add(this.barBtnNavLast);
			this.grpNavigateForward.Name = "grpNavigateForward";
			// 
			// barBtnNavNext
			// 
			this.barBtnNavNext.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.barBtnNavNext.Caption = lang.AppStrings.txtNext;
			this.barBtnNavNext.Hint = lang.AppStrings.txtNextPageHint;
			this.barBtnNavNext.Id = 21;
			this.barBtnNavNext.ImageIndex = 7;
			this.barBtnNavNext.Name = "barBtnNavNext";
			this.barBtnNavNext.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText;
			this.barBtnNavNext.Tag = false;
			this.barBtnNavNext.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.NavForward_ItemClick);
			// 
			// barBtnNavLast
			// 
			this.barBtnNavLast.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.barBtnNavLast.Caption = lang.AppStrings.txtLast;
			this.barBtnNavLast.Hint = lang.AppStrings.txtLastPageHint;
			this.barBtnNavLast.Id = 22;
			this.barBtnNavLast.ImageIndex = 6;
			this.barBtnNavLast.Name = "barBtnNavLast";
			this.barBtnNavLast.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText;
			this.barBtnNavLast.Tag = true;
			this.barBtnNavLast.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.NavForward_ItemClick);
			// 
			// statusBtnFitAll
			// 
			this.statusBtnFitAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.statusBtnFitAll.Hint = lang.AppStrings.txtFitPageHint;
			this.statusBtnFitAll.Id = 23;
			this.statusBtnFitAll.ImageIndex = 2;
			this.statusBtnFitAll.Name = "statusBtnFitAll";
			this.statusBtnFitAll.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText;
			this.statusBtnFitAll.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnFitPage_ItemClick);
			// 
			// statusBtnZoom
			// 
			this.statusBtnZoom.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.statusBtnZoom.Caption = "100%";
			this.statusBtnZoom.Id = 24;
			this.statusBtnZoom.Name = "statusBtnZoom";
			this.statusBtnZoom.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.statusBtnZoom_ItemClick);
			// 
			// statusTrackZoom
			// 
			this.statusTrackZoom.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
			this.statusTrackZoom.Edit = this.repositoryZoomTrackBar;
			this.statusTrackZoom.EditValue = "5";
			this.statusTrackZoom.Id = 25;
			this.statusTrackZoom.Name = "statusTrackZoom";
			this.statusTrackZoom.Width = 140;
			this.statusTrackZoom.EditValueChanged += new System.EventHandler(this.statusTrackZoom_EditValueChanged);
			// 
			// repositoryZoomTrackBar
			// 
			this.repositoryZoomTrackBar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.repositoryZoomTrackBar.Middle = 5;
			this.repositoryZoomTrackBar.Name = "repositoryZoomTrackBar";
			this.repositoryZoomTrackBar.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight;
			this.repositoryZoomTrackBar.EditValueChanged += new System.EventHandler(this.repositoryZoomTrackBar_EditValueChanged);
			// 
			// barButtonItemAutoExtract
			// 
			this.barButtonItemAutoExtract.Caption = lang.AppStrings.txtAutoExtract;
			this.barButtonItemAutoExtract.Id = 29;
			this.barButtonItemAutoExtract.LargeImageIndex = 0;
			this.barButtonItemAutoExtract.Name = "barButtonItemAutoExtract";
			this.barButtonItemAutoExtract.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
			this.barButtonItemAutoExtract.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barButtonItemAutoExtract_ItemClick);
			// 
			// ctxBtnExtract
			// 
			this.ctxBtnExtract.Caption = "Extract";
			this.ctxBtnExtract.Id = 30;
			this.ctxBtnExtract.ImageIndex = 14;
			this.ctxBtnExtract.Name = "ctxBtnExtract";
			this.ctxBtnExtract.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnExtract_ItemClick);
			// 
			// ctxBtnAutoExtract
			// 
			this.ctxBtnAutoExtract.Caption = "Auto Extract";
			this.ctxBtnAutoExtract.Id = 31;
			this.ctxBtnAutoExtract.ImageIndex = 14;
			this.ctxBtnAutoExtract.Name = "ctxBtnAutoExtract";
			this.ctxBtnAutoExtract.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barButtonItemAutoExtract_ItemClick);
			// 
			// ctxBtnPan
			// 
			this.ctxBtnPan.Caption = "Pan";
			this.ctxBtnPan.Id = 32;
			this.ctxBtnPan.ImageIndex = 13;
			this.ctxBtnPan.Name = "ctxBtnPan";
			this.ctxBtnPan.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnPan_ItemClick);
			// 
			// ctxZoomMenu
			// 
			this.ctxZoomMenu.ActAsDropDown = true;
			this.ctxZoomMenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown;
			this.ctxZoomMenu.Caption = "Zoom";
			this.ctxZoomMenu.DropDownControl = this.zoomMenu;
			this.ctxZoomMenu.Id = 33;
			this.ctxZoomMenu.ImageIndex = 9;
			this.ctxZoomMenu.Name = "ctxZoomMenu";
			// 
			// zoomMenu
			// 
			this.zoomMenu.ItemLinks.Add(this.ctxBtnZoomIn);
			this.zoomMenu.ItemLinks.Add(this.ctxBtnZoomOut);
			this.zoomMenu.ItemLinks.Add(this.ctxBtnZoomToArea);
			this.zoomMenu.ItemLinks.Add(this.ctxBtnFitPage);
			this.zoomMenu.Name = "zoomMenu";
			this.zoomMenu.Ribbon = this.Ribbon;
			// 
			// ctxBtnZoomIn
			// 
			this.ctxBtnZoomIn.Caption = "Zoom In";
			this.ctxBtnZoomIn.Id = 34;
			this.ctxBtnZoomIn.ImageIndex = 11;
			this.ctxBtnZoomIn.Name = "ctxBtnZoomIn";
			this.ctxBtnZoomIn.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomIn_ItemClick);
			// 
			// ctxBtnZoomOut
			// 
			this.ctxBtnZoomOut.Caption = "Zoom Out";
			this.ctxBtnZoomOut.Id = 35;
			this.ctxBtnZoomOut.ImageIndex = 12;
			this.ctxBtnZoomOut.LargeImageIndex = 5;
			this.ctxBtnZoomOut.Name = "ctxBtnZoomOut";
			this.ctxBtnZoomOut.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomOut_ItemClick);
			// 
			// ctxBtnZoomToArea
			// 
			this.ctxBtnZoomToArea.Caption = "Zoom to Area";
			this.ctxBtnZoomToArea.Id = 36;
			this.ctxBtnZoomToArea.ImageIndex = 10;
			this.ctxBtnZoomToArea.LargeImageIndex = 3;
			this.ctxBtnZoomToArea.Name = "ctxBtnZoomToArea";
			this.ctxBtnZoomToArea.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnZoomToArea_ItemClick);
			// 
			// ctxBtnFitPage
			// 
			this.ctxBtnFitPage.Caption = "Fit Page";
			this.ctxBtnFitPage.Id = 37;
			this.ctxBtnFitPage.ImageIndex = 2;
			this.ctxBtnFitPage.Name = "ctxBtnFitPage";
			this.ctxBtnFitPage.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnFitPage_ItemClick);
			// 
			// largeImageIcons
			// 
			this.largeImageIcons.ImageSize = new System.Drawing.Size(32, 32);
			this.largeImageIcons.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("largeImageIcons.ImageStream")));
			this.largeImageIcons.Images.SetKeyName(1, "Zoom 100.png");
			this.largeImageIcons.Images.SetKeyName(2, "Zoom.png");
			this.largeImageIcons.Images.SetKeyName(3, "Zoom2Selection.png");
			this.largeImageIcons.Images.SetKeyName(4, "Zoom-In.png");
			this.largeImageIcons.Images.SetKeyName(5, "Zoom-Out.png");
			this.largeImageIcons.Images.SetKeyName(6, "Save.png");
			this.largeImageIcons.Images.SetKeyName(7, "Rotate-Left.png");
			this.largeImageIcons.Images.SetKeyName(8, "Rotate-Right.png");
			this.largeImageIcons.Images.SetKeyName(9, "Pan.png");
			this.largeImageIcons.Images.SetKeyName(10, "Help-2.png");
			this.largeImageIcons.Images.SetKeyName(11, "Image-Add.png");
			// 
			// rbPageHome
			// 
			this.rbPageHome.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rbPageGroupGeneral,
            this.rbnPageGrpDrawing,
            this.rbnPageGrpView});
			this.rbPageHome.Name = "rbPageHome";
			this.rbPageHome.Text = lang.AppStrings.txtHome;
			// 
			// rbPageGroupGeneral
			// 
			this.rbPageGroupGeneral.ItemLinks.Add(this.barBtnExtract);
			this.rbPageGroupGeneral.ItemLinks.Add(this.barButtonItemAutoExtract);
			this.rbPageGroupGeneral.ItemLinks.Add(this.barBtnSave);
			this.rbPageGroupGeneral.Name = "rbPageGroupGeneral";
			this.rbPageGroupGeneral.ShowCaptionButton = false;
			this.rbPageGroupGeneral.Text = lang.AppStrings.txtGeneral;
			// 
			// rbnPageGrpDrawing
			// 
			this.rbnPageGrpDrawing.ItemLinks.Add(this.barBtnAddDrawing);
			this.rbnPageGrpDrawing.ItemLinks.Add(this.barBtnRemoveDrawing);
			this.rbnPageGrpDrawing.ItemLinks.Add(this.barBtnRotateClockwise, true);
			this.rbnPageGrpDrawing.ItemLinks.Add(this.barBtnRotateCounterClockwise);
			this.rbnPageGrpDrawing.Name = "rbnPageGrpDrawing";
			this.rbnPageGrpDrawing.ShowCaptionButton = false;
			this.rbnPageGrpDrawing.Text = lang.AppStrings.txtDrawing;
			// 
			// rbnPageGrpView
			// 
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnFitWidth);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnFitHeight);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnFitPage);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnZoom, true);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnZoomHundred);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnZoomIn);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnZoomOut);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnPan, true);
			this.rbnPageGrpView.ItemLinks.Add(this.barBtnZoomToArea);
            this.rbnPageGrpView.Name = "rbnPageGrpView";
			this.rbnPageGrpView.ShowCaptionButton = false;
			this.rbnPageGrpView.Text = lang.AppStrings.txtView;
			// 
			// ribbonStatusBar
			// 
			this.ribbonStatusBar.ItemLinks.Add(this.grpNavigateBack);
			this.ribbonStatusBar.ItemLinks.Add(this.barEditNavSpecify);
			this.ribbonStatusBar.ItemLinks.Add(this.grpNavigateForward);
			this.ribbonStatusBar.ItemLinks.Add(this.statusBtnFitAll);
			this.ribbonStatusBar.ItemLinks.Add(this.statusBtnZoom);
			this.ribbonStatusBar.ItemLinks.Add(this.statusTrackZoom);
			this.ribbonStatusBar.Location = new System.Drawing.Point(0, 568);
			this.ribbonStatusBar.Name = "ribbonStatusBar";
			this.ribbonStatusBar.Ribbon = this.Ribbon;
			this.ribbonStatusBar.Size = new System.Drawing.Size(1103, 31);
			// 
			// dockManagerMainForm
			// 
			this.dockManagerMainForm.Form = this;
			this.dockManagerMainForm.HiddenPanels.AddRange(new DevExpress.XtraBars.Docking.DockPanel[] {
            this.dockPanelInsertSymbol});
			this.dockManagerMainForm.RootPanels.AddRange(new DevExpress.XtraBars.Docking.DockPanel[] {
            this.dockPanelExtraction,
            this.dockPanelBoxCharacteristics});
			this.dockManagerMainForm.TopZIndexControls.AddRange(new string[] {
            "DevExpress.XtraBars.BarDockControl",
            "DevExpress.XtraBars.StandaloneBarDockControl",
            "System.Windows.Forms.StatusBar",
            "System.Windows.Forms.MenuStrip",
            "System.Windows.Forms.StatusStrip",
            "DevExpress.XtraBars.Ribbon.RibbonStatusBar",
            "DevExpress.XtraBars.Ribbon.RibbonControl"});
			this.dockManagerMainForm.StartSizing += new DevExpress.XtraBars.Docking.StartSizingEventHandler(this.dockManagerMainForm_StartSizing);
			// 
			// dockPanelInsertSymbol
			// 
			this.dockPanelInsertSymbol.AutoScroll = true;
			this.dockPanelInsertSymbol.Controls.Add(this.controlContainer2);
			this.dockPanelInsertSymbol.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float;
			this.dockPanelInsertSymbol.FloatLocation = new System.Drawing.Point(612, 297);
			this.dockPanelInsertSymbol.FloatSize = new System.Drawing.Size(488, 399);
			this.dockPanelInsertSymbol.ID = new System.Guid("620004b2-59b6-42d0-aac0-483b39b44fda");
			this.dockPanelInsertSymbol.Location = new System.Drawing.Point(-32768, -32768);
			this.dockPanelInsertSymbol.Name = "dockPanelInsertSymbol";
			this.dockPanelInsertSymbol.Options.AllowDockBottom = false;
			this.dockPanelInsertSymbol.Options.AllowDockFill = false;
			this.dockPanelInsertSymbol.Options.AllowDockLeft = false;
			this.dockPanelInsertSymbol.Options.AllowDockRight = false;
			this.dockPanelInsertSymbol.Options.AllowDockTop = false;
			this.dockPanelInsertSymbol.Options.FloatOnDblClick = false;
			this.dockPanelInsertSymbol.Options.ShowAutoHideButton = false;
			this.dockPanelInsertSymbol.Options.ShowMaximizeButton = false;
			this.dockPanelInsertSymbol.OriginalSize = new System.Drawing.Size(200, 200);
			this.dockPanelInsertSymbol.SavedIndex = 2;
			this.dockPanelInsertSymbol.Size = new System.Drawing.Size(488, 399);
			this.dockPanelInsertSymbol.Text = "Insert Symbol";
			this.dockPanelInsertSymbol.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden;
			// 
			// controlContainer2
			// 
			this.controlContainer2.Controls.Add(this.insertGDTControl);
			this.controlContainer2.Location = new System.Drawing.Point(3, 22);
			this.controlContainer2.Name = "controlContainer2";
			this.controlContainer2.Size = new System.Drawing.Size(194, 175);
			this.controlContainer2.TabIndex = 0;
			// 
			// insertGDTControl
			// 
			this.insertGDTControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.insertGDTControl.Location = new System.Drawing.Point(0, 0);
			this.insertGDTControl.Name = "insertGDTControl";
			this.insertGDTControl.Size = new System.Drawing.Size(194, 175);
			this.insertGDTControl.TabIndex = 0;
			this.insertGDTControl.InsertCharacterEvent += new BelnoVio.Presentation.InsertGDTControl.InsertCharacter(this.insertGDTControl_InsertCharacterEvent);
			// 
			// dockPanelExtraction
			// 
			this.dockPanelExtraction.Controls.Add(this.dockPanel1_Container);
			this.dockPanelExtraction.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left;
			this.dockPanelExtraction.FloatSize = new System.Drawing.Size(0, 0);
			this.dockPanelExtraction.ID = new System.Guid("0984ab5e-dbae-442e-bf45-2ea97bcd5cd0");
			this.dockPanelExtraction.Location = new System.Drawing.Point(0, 144);
			this.dockPanelExtraction.Name = "dockPanelExtraction";
			this.dockPanelExtraction.Options.AllowDockAsTabbedDocument = false;
			this.dockPanelExtraction.Options.AllowDockBottom = false;
			this.dockPanelExtraction.Options.AllowDockFill = false;
			this.dockPanelExtraction.Options.AllowDockRight = false;
			this.dockPanelExtraction.Options.AllowDockTop = false;
			this.dockPanelExtraction.Options.AllowFloating = false;
			this.dockPanelExtraction.Options.FloatOnDblClick = false;
			this.dockPanelExtraction.Options.ShowAutoHideButton = false;
			this.dockPanelExtraction.Options.ShowCloseButton = false;
			this.dockPanelExtraction.Options.ShowMaximizeButton = false;
			this.dockPanelExtraction.OriginalSize = new System.Drawing.Size(376, 200);
			this.dockPanelExtraction.Size = new System.Drawing.Size(376, 424);
			this.dockPanelExtraction.Text = lang.AppStrings.txtExtraction;
			// 
			// dockPanel1_Container
			// 
			this.dockPanel1_Container.Controls.Add(this.layoutControlBoxEditFields);
			this.dockPanel1_Container.Controls.Add(this.pictCharView);
			this.dockPanel1_Container.Location = new System.Drawing.Point(4, 23);
			this.dockPanel1_Container.Name = "dockPanel1_Container";
			this.dockPanel1_Container.Size = new System.Drawing.Size(368, 397);
			this.dockPanel1_Container.TabIndex = 0;
			// 
			// layoutControlBoxEditFields
			// 
			this.layoutControlBoxEditFields.Controls.Add(this.labelControlCharacteristicsNumber);
			this.layoutControlBoxEditFields.Controls.Add(this.btnInsertSymbol);
			this.layoutControlBoxEditFields.Controls.Add(this.btnLast);
			this.layoutControlBoxEditFields.Controls.Add(this.btnNext);
			this.layoutControlBoxEditFields.Controls.Add(this.btnPrev);
			this.layoutControlBoxEditFields.Controls.Add(this.btnFirst);
			this.layoutControlBoxEditFields.Controls.Add(this.textEditValue);
			this.layoutControlBoxEditFields.Controls.Add(this.textEditLeft);
			this.layoutControlBoxEditFields.Controls.Add(this.textEditTop);
			this.layoutControlBoxEditFields.Controls.Add(this.textEditWidth);
			this.layoutControlBoxEditFields.Controls.Add(this.textEditHeight);
			this.layoutControlBoxEditFields.Dock = System.Windows.Forms.DockStyle.Fill;
			this.layoutControlBoxEditFields.Location = new System.Drawing.Point(0, 112);
			this.layoutControlBoxEditFields.MinimumSize = new System.Drawing.Size(300, 0);
			this.layoutControlBoxEditFields.Name = "layoutControlBoxEditFields";
			this.layoutControlBoxEditFields.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(830, 301, 459, 604);
			this.layoutControlBoxEditFields.Root = this.layoutControlGrpBoxInputFields;
			this.layoutControlBoxEditFields.Size = new System.Drawing.Size(368, 285);
			this.layoutControlBoxEditFields.TabIndex = 17;
			this.layoutControlBoxEditFields.Text = "layoutControlBoxEditFields";
			// 
			// labelControlCharacteristicsNumber
			// 
			this.labelControlCharacteristicsNumber.Location = new System.Drawing.Point(167, 12);
			this.labelControlCharacteristicsNumber.Name = "labelControlCharacteristicsNumber";
			this.labelControlCharacteristicsNumber.Size = new System.Drawing.Size(16, 13);
			this.labelControlCharacteristicsNumber.StyleController = this.layoutControlBoxEditFields;
			this.labelControlCharacteristicsNumber.TabIndex = 14;
			this.labelControlCharacteristicsNumber.Text = "0/0";
			// 
			// btnInsertSymbol
			// 
			this.btnInsertSymbol.Image = global::BelnoVio.Properties.Resources.Symbol_Insert;
			this.btnInsertSymbol.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnInsertSymbol.Location = new System.Drawing.Point(305, 30);
			this.btnInsertSymbol.Name = "btnInsertSymbol";
			this.btnInsertSymbol.Size = new System.Drawing.Size(51, 22);
			this.btnInsertSymbol.StyleController = this.layoutControlBoxEditFields;
			this.btnInsertSymbol.TabIndex = 13;
			this.btnInsertSymbol.Click += new System.EventHandler(this.btnInsertSymbol_Click);
			// 
			// btnLast
			// 
			this.btnLast.AllowFocus = false;
			this.btnLast.Image = global::BelnoVio.Properties.Resources.mm_Last;
			this.btnLast.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnLast.Location = new System.Drawing.Point(267, 162);
			this.btnLast.Name = "btnLast";
			this.btnLast.Size = new System.Drawing.Size(89, 22);
			this.btnLast.StyleController = this.layoutControlBoxEditFields;
			this.btnLast.TabIndex = 12;
			this.btnLast.ToolTip = lang.AppStrings.txtLastBoxHint;
			this.btnLast.Click += new System.EventHandler(this.CharacteristicNavigationButtonsEventHandler);
			// 
			// btnNext
			// 
			this.btnNext.AllowFocus = false;
			this.btnNext.Image = global::BelnoVio.Properties.Resources.mm_Play;
			this.btnNext.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnNext.Location = new System.Drawing.Point(187, 162);
			this.btnNext.Name = "btnNext";
			this.btnNext.Size = new System.Drawing.Size(76, 22);
			this.btnNext.StyleController = this.layoutControlBoxEditFields;
			this.btnNext.TabIndex = 11;
			this.btnNext.ToolTip = lang.AppStrings.txtNextBoxHint;
			this.btnNext.Click += new System.EventHandler(this.CharacteristicNavigationButtonsEventHandler);
			// 
			// btnPrev
			// 
			this.btnPrev.AllowFocus = false;
			this.btnPrev.Image = global::BelnoVio.Properties.Resources.mm_Previous;
			this.btnPrev.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnPrev.Location = new System.Drawing.Point(102, 162);
			this.btnPrev.Name = "btnPrev";
			this.btnPrev.Size = new System.Drawing.Size(81, 22);
			this.btnPrev.StyleController = this.layoutControlBoxEditFields;
			this.btnPrev.TabIndex = 10;
			this.btnPrev.ToolTip = lang.AppStrings.txtPreviousBoxHint;
			this.btnPrev.Click += new System.EventHandler(this.CharacteristicNavigationButtonsEventHandler);
			// 
			// btnFirst
			// 
			this.btnFirst.AllowFocus = false;
			this.btnFirst.Image = global::BelnoVio.Properties.Resources.mm_First;
			this.btnFirst.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnFirst.Location = new System.Drawing.Point(12, 162);
			this.btnFirst.Name = "btnFirst";
			this.btnFirst.Size = new System.Drawing.Size(86, 22);
			this.btnFirst.StyleController = this.layoutControlBoxEditFields;
			this.btnFirst.TabIndex = 9;
			this.btnFirst.ToolTip = lang.AppStrings.txtFirstBoxHint;
			this.btnFirst.Click += new System.EventHandler(this.CharacteristicNavigationButtonsEventHandler);
			// 
			// textEditValue
			// 
			this.textEditValue.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.textEditValue.Location = new System.Drawing.Point(45, 30);
			this.textEditValue.MenuManager = this.Ribbon;
			this.textEditValue.Name = "textEditValue";
			this.textEditValue.Properties.Appearance.Font = new System.Drawing.Font("SOLIDWORKS GDT", 8.25F);
			this.textEditValue.Properties.Appearance.Options.UseFont = true;
			this.textEditValue.Size = new System.Drawing.Size(246, 20);
			this.textEditValue.StyleController = this.layoutControlBoxEditFields;
			this.textEditValue.TabIndex = 5;
			this.textEditValue.EditValueChanged += new System.EventHandler(this.textEditValue_EditValueChanged);
			// 
			// textEditLeft
			// 
			this.textEditLeft.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.textEditLeft.EditValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.textEditLeft.Location = new System.Drawing.Point(53, 66);
			this.textEditLeft.MenuManager = this.Ribbon;
			this.textEditLeft.Name = "textEditLeft";
			this.textEditLeft.Properties.Appearance.Options.UseTextOptions = true;
			this.textEditLeft.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
			this.textEditLeft.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.textEditLeft.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default;
			this.textEditLeft.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None;
			this.textEditLeft.Properties.MaxValue = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
			this.textEditLeft.Size = new System.Drawing.Size(303, 20);
			this.textEditLeft.StyleController = this.layoutControlBoxEditFields;
			this.textEditLeft.TabIndex = 6;
			this.textEditLeft.EditValueChanged += new System.EventHandler(this.textEditLeft_EditValueChanged);
			// 
			// textEditTop
			// 
			this.textEditTop.EditValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.textEditTop.Location = new System.Drawing.Point(53, 90);
			this.textEditTop.MenuManager = this.Ribbon;
			this.textEditTop.Name = "textEditTop";
			this.textEditTop.Properties.Appearance.Options.UseTextOptions = true;
			this.textEditTop.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
			this.textEditTop.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.textEditTop.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default;
			this.textEditTop.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None;
			this.textEditTop.Properties.MaxValue = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
			this.textEditTop.Size = new System.Drawing.Size(303, 20);
			this.textEditTop.StyleController = this.layoutControlBoxEditFields;
			this.textEditTop.TabIndex = 7;
			this.textEditTop.EditValueChanged += new System.EventHandler(this.textEditTop_EditValueChanged);
			// 
			// textEditWidth
			// 
			this.textEditWidth.EditValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.textEditWidth.Location = new System.Drawing.Point(53, 114);
			this.textEditWidth.MenuManager = this.Ribbon;
			this.textEditWidth.Name = "textEditWidth";
			this.textEditWidth.Properties.Appearance.Options.UseTextOptions = true;
			this.textEditWidth.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
			this.textEditWidth.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.textEditWidth.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default;
			this.textEditWidth.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None;
			this.textEditWidth.Properties.MaxValue = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
			this.textEditWidth.Properties.MinValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.textEditWidth.Size = new System.Drawing.Size(303, 20);
			this.textEditWidth.StyleController = this.layoutControlBoxEditFields;
			this.textEditWidth.TabIndex = 8;
			this.textEditWidth.EditValueChanged += new System.EventHandler(this.textEditWidth_EditValueChanged);
			// 
			// textEditHeight
			// 
			this.textEditHeight.EditValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.textEditHeight.Location = new System.Drawing.Point(53, 138);
			this.textEditHeight.MenuManager = this.Ribbon;
			this.textEditHeight.Name = "textEditHeight";
			this.textEditHeight.Properties.Appearance.Options.UseTextOptions = true;
			this.textEditHeight.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
			this.textEditHeight.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.textEditHeight.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default;
			this.textEditHeight.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None;
			this.textEditHeight.Properties.MaxValue = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
			this.textEditHeight.Properties.MinValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.textEditHeight.Size = new System.Drawing.Size(303, 20);
			this.textEditHeight.StyleController = this.layoutControlBoxEditFields;
			this.textEditHeight.TabIndex = 4;
			this.textEditHeight.EditValueChanged += new System.EventHandler(this.textEditHeight_EditValueChanged);
			// 
			// layoutControlGrpBoxInputFields
			// 
			this.layoutControlGrpBoxInputFields.CustomizationFormText = "layoutControlGrpBoxInputFields";
			this.layoutControlGrpBoxInputFields.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			this.layoutControlGrpBoxInputFields.GroupBordersVisible = false;
			this.layoutControlGrpBoxInputFields.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItemHeight,
            this.layoutControlItemValue,
            this.layoutControlItemLeftValue,
            this.layoutControlItemTopValue,
            this.layoutControlItemWidthValue,
            this.layoutControlItem1,
            this.layoutControlItem2,
            this.layoutControlItem3,
            this.layoutControlItem4,
            this.emptySpaceItem1,
            this.layoutControlItemInsertSymbol,
            this.emptySpaceItem2,
            this.emptySpaceItem3,
            this.layoutControlItemCharacteristicsLabel,
            this.emptySpaceItem4});
			this.layoutControlGrpBoxInputFields.Location = new System.Drawing.Point(0, 0);
			this.layoutControlGrpBoxInputFields.Name = "Root";
			this.layoutControlGrpBoxInputFields.Size = new System.Drawing.Size(368, 285);
			this.layoutControlGrpBoxInputFields.Text = "Root";
			this.layoutControlGrpBoxInputFields.TextVisible = false;
			// 
			// layoutControlItemHeight
			// 
			this.layoutControlItemHeight.Control = this.textEditHeight;
			this.layoutControlItemHeight.CustomizationFormText = "layoutControlItemHeightValue";
			this.layoutControlItemHeight.Location = new System.Drawing.Point(0, 126);
			this.layoutControlItemHeight.Name = "layoutControlItemHeight";
			this.layoutControlItemHeight.Size = new System.Drawing.Size(348, 24);
			this.layoutControlItemHeight.Text = "Top:";
			this.layoutControlItemHeight.TextSize = new System.Drawing.Size(38, 13);
			// 
			// layoutControlItemValue
			// 
			this.layoutControlItemValue.Control = this.textEditValue;
			this.layoutControlItemValue.CustomizationFormText = "layoutControlItemValue";
			this.layoutControlItemValue.Location = new System.Drawing.Point(0, 18);
			this.layoutControlItemValue.Name = "layoutControlItemValue";
			this.layoutControlItemValue.Size = new System.Drawing.Size(283, 36);
			this.layoutControlItemValue.Text = lang.AppStrings.txtValue + ":";
			this.layoutControlItemValue.TextLocation = DevExpress.Utils.Locations.Default;
			this.layoutControlItemValue.TextSize = new System.Drawing.Size(38, 13);
			// 
			// layoutControlItemLeftValue
			// 
			this.layoutControlItemLeftValue.Control = this.textEditLeft;
			this.layoutControlItemLeftValue.CustomizationFormText = "LayoutControlItemLeftValue";
			this.layoutControlItemLeftValue.Location = new System.Drawing.Point(0, 54);
			this.layoutControlItemLeftValue.Name = "layoutControlItemLeftValue";
			this.layoutControlItemLeftValue.Size = new System.Drawing.Size(348, 24);
			this.layoutControlItemLeftValue.Text = "Left:";
			this.layoutControlItemLeftValue.TextSize = new System.Drawing.Size(38, 13);
			// 
			// layoutControlItemTopValue
			// 
			this.layoutControlItemTopValue.Control = this.textEditTop;
			this.layoutControlItemTopValue.CustomizationFormText = "layoutControlItemTopValue";
			this.layoutControlItemTopValue.Location = new System.Drawing.Point(0, 78);
			this.layoutControlItemTopValue.Name = "layoutControlItemTopValue";
			this.layoutControlItemTopValue.Size = new System.Drawing.Size(348, 24);
			this.layoutControlItemTopValue.Text = "Bottom:";
			this.layoutControlItemTopValue.TextSize = new System.Drawing.Size(38, 13);
			// 
			// layoutControlItemWidthValue
			// 
			this.layoutControlItemWidthValue.Control = this.textEditWidth;
			this.layoutControlItemWidthValue.CustomizationFormText = "layoutControlItemWidthValue";
			this.layoutControlItemWidthValue.Location = new System.Drawing.Point(0, 102);
			this.layoutControlItemWidthValue.Name = "layoutControlItemWidthValue";
			this.layoutControlItemWidthValue.Size = new System.Drawing.Size(348, 24);
			this.layoutControlItemWidthValue.Text = "Right:";
			this.layoutControlItemWidthValue.TextSize = new System.Drawing.Size(38, 13);
			// 
			// layoutControlItem1
			// 
			this.layoutControlItem1.Control = this.btnFirst;
			this.layoutControlItem1.CustomizationFormText = "layoutControlItem1";
			this.layoutControlItem1.Location = new System.Drawing.Point(0, 150);
			this.layoutControlItem1.Name = "layoutControlItem1";
			this.layoutControlItem1.Size = new System.Drawing.Size(90, 115);
			this.layoutControlItem1.Text = "layoutControlItem1";
			this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItem1.TextToControlDistance = 0;
			this.layoutControlItem1.TextVisible = false;
			// 
			// layoutControlItem2
			// 
			this.layoutControlItem2.Control = this.btnPrev;
			this.layoutControlItem2.CustomizationFormText = "layoutControlItem2";
			this.layoutControlItem2.Location = new System.Drawing.Point(90, 150);
			this.layoutControlItem2.Name = "layoutControlItem2";
			this.layoutControlItem2.Size = new System.Drawing.Size(85, 115);
			this.layoutControlItem2.Text = "layoutControlItem2";
			this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItem2.TextToControlDistance = 0;
			this.layoutControlItem2.TextVisible = false;
			// 
			// layoutControlItem3
			// 
			this.layoutControlItem3.Control = this.btnNext;
			this.layoutControlItem3.CustomizationFormText = "layoutControlItem3";
			this.layoutControlItem3.Location = new System.Drawing.Point(175, 150);
			this.layoutControlItem3.Name = "layoutControlItem3";
			this.layoutControlItem3.Size = new System.Drawing.Size(80, 115);
			this.layoutControlItem3.Text = "layoutControlItem3";
			this.layoutControlItem3.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItem3.TextToControlDistance = 0;
			this.layoutControlItem3.TextVisible = false;
			// 
			// layoutControlItem4
			// 
			this.layoutControlItem4.Control = this.btnLast;
			this.layoutControlItem4.CustomizationFormText = "layoutControlItem4";
			this.layoutControlItem4.Location = new System.Drawing.Point(255, 150);
			this.layoutControlItem4.Name = "layoutControlItem4";
			this.layoutControlItem4.Size = new System.Drawing.Size(93, 115);
			this.layoutControlItem4.Text = "layoutControlItem4";
			this.layoutControlItem4.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItem4.TextToControlDistance = 0;
			this.layoutControlItem4.TextVisible = false;
			// 
			// emptySpaceItem1
			// 
			this.emptySpaceItem1.AllowHotTrack = false;
			this.emptySpaceItem1.CustomizationFormText = "emptySpaceItem1";
			this.emptySpaceItem1.Location = new System.Drawing.Point(175, 0);
			this.emptySpaceItem1.MaxSize = new System.Drawing.Size(0, 18);
			this.emptySpaceItem1.MinSize = new System.Drawing.Size(10, 18);
			this.emptySpaceItem1.Name = "emptySpaceItem1";
			this.emptySpaceItem1.Size = new System.Drawing.Size(173, 18);
			this.emptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.emptySpaceItem1.Text = "emptySpaceItem1";
			this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
			// 
			// layoutControlItemInsertSymbol
			// 
			this.layoutControlItemInsertSymbol.Control = this.btnInsertSymbol;
			this.layoutControlItemInsertSymbol.CustomizationFormText = "layoutControlItem5";
			this.layoutControlItemInsertSymbol.Location = new System.Drawing.Point(293, 18);
			this.layoutControlItemInsertSymbol.Name = "layoutControlItemInsertSymbol";
			this.layoutControlItemInsertSymbol.Size = new System.Drawing.Size(55, 26);
			this.layoutControlItemInsertSymbol.Text = "layoutControlItemInsertSymbol";
			this.layoutControlItemInsertSymbol.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItemInsertSymbol.TextToControlDistance = 0;
			this.layoutControlItemInsertSymbol.TextVisible = false;
			// 
			// emptySpaceItem2
			// 
			this.emptySpaceItem2.AllowHotTrack = false;
			this.emptySpaceItem2.CustomizationFormText = "emptySpaceItem2";
			this.emptySpaceItem2.Location = new System.Drawing.Point(283, 18);
			this.emptySpaceItem2.MaxSize = new System.Drawing.Size(10, 26);
			this.emptySpaceItem2.MinSize = new System.Drawing.Size(10, 26);
			this.emptySpaceItem2.Name = "emptySpaceItem2";
			this.emptySpaceItem2.Size = new System.Drawing.Size(10, 36);
			this.emptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.emptySpaceItem2.Text = "emptySpaceItem2";
			this.emptySpaceItem2.TextSize = new System.Drawing.Size(0, 0);
			// 
			// emptySpaceItem3
			// 
			this.emptySpaceItem3.AllowHotTrack = false;
			this.emptySpaceItem3.CustomizationFormText = "emptySpaceItem3";
			this.emptySpaceItem3.Location = new System.Drawing.Point(293, 44);
			this.emptySpaceItem3.Name = "emptySpaceItem3";
			this.emptySpaceItem3.Size = new System.Drawing.Size(55, 10);
			this.emptySpaceItem3.Text = "emptySpaceItem3";
			this.emptySpaceItem3.TextSize = new System.Drawing.Size(0, 0);
			// 
			// layoutControlItemCharacteristicsLabel
			// 
			this.layoutControlItemCharacteristicsLabel.Control = this.labelControlCharacteristicsNumber;
			this.layoutControlItemCharacteristicsLabel.CustomizationFormText = "layoutControlItemCharacteristicsLabel";
			this.layoutControlItemCharacteristicsLabel.Location = new System.Drawing.Point(155, 0);
			this.layoutControlItemCharacteristicsLabel.Name = "layoutControlItemCharacteristicsLabel";
			this.layoutControlItemCharacteristicsLabel.Size = new System.Drawing.Size(20, 18);
			this.layoutControlItemCharacteristicsLabel.Text = "layoutControlItemCharacteristicsLabel";
			this.layoutControlItemCharacteristicsLabel.TextSize = new System.Drawing.Size(0, 0);
			this.layoutControlItemCharacteristicsLabel.TextToControlDistance = 0;
			this.layoutControlItemCharacteristicsLabel.TextVisible = false;
			// 
			// emptySpaceItem4
			// 
			this.emptySpaceItem4.AllowHotTrack = false;
			this.emptySpaceItem4.CustomizationFormText = "emptySpaceItem4";
			this.emptySpaceItem4.Location = new System.Drawing.Point(0, 0);
			this.emptySpaceItem4.Name = "emptySpaceItem4";
			this.emptySpaceItem4.Size = new System.Drawing.Size(155, 18);
			this.emptySpaceItem4.Text = "emptySpaceItem4";
			this.emptySpaceItem4.TextSize = new System.Drawing.Size(0, 0);
			// 
			// pictCharView
			// 
			this.pictCharView.AllowDrop = true;
			this.pictCharView.AllowDropFile = false;
			this.pictCharView.AnimateGIF = false;
			this.pictCharView.AnnotationDropShadow = false;
			this.pictCharView.AutoScroll = true;
			this.pictCharView.BackColor = System.Drawing.Color.Navy;
			this.pictCharView.BackgroundImage = null;
			this.pictCharView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
			this.pictCharView.ContinuousViewMode = true;
			this.pictCharView.Cursor = System.Windows.Forms.Cursors.Default;
			this.pictCharView.DisplayQuality = GdPicture9.DisplayQuality.DisplayQualityBicubicHQ;
			this.pictCharView.DisplayQualityAuto = false;
			this.pictCharView.Dock = System.Windows.Forms.DockStyle.Top;
			this.pictCharView.DocumentAlignment = GdPicture9.ViewerDocumentAlignment.DocumentAlignmentMiddleCenter;
			this.pictCharView.DocumentPosition = GdPicture9.ViewerDocumentPosition.DocumentPositionMiddleCenter;
			this.pictCharView.EnabledProgressBar = true;
			this.pictCharView.EnableMenu = true;
			this.pictCharView.EnableMouseWheel = true;
			this.pictCharView.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.pictCharView.ForceScrollBars = false;
			this.pictCharView.ForceTemporaryModeForImage = false;
			this.pictCharView.ForceTemporaryModeForPDF = false;
			this.pictCharView.ForeColor = System.Drawing.Color.Black;
			this.pictCharView.Gamma = 1F;
			this.pictCharView.HQAnnotationRendering = true;
			this.pictCharView.IgnoreDocumentResolution = false;
			this.pictCharView.KeepDocumentPosition = false;
			this.pictCharView.Location = new System.Drawing.Point(0, 0);
			this.pictCharView.LockViewer = false;
			this.pictCharView.MagnifierHeight = 90;
			this.pictCharView.MagnifierWidth = 160;
			this.pictCharView.MagnifierZoomX = 2F;
			this.pictCharView.MagnifierZoomY = 2F;
			this.pictCharView.Margin = new System.Windows.Forms.Padding(0);
			this.pictCharView.MouseButtonForMouseMode = GdPicture9.MouseButton.MouseButtonLeft;
			this.pictCharView.MouseMode = GdPicture9.ViewerMouseMode.MouseModeAreaSelection;
			this.pictCharView.MouseWheelMode = GdPicture9.ViewerMouseWheelMode.MouseWheelModeZoom;
			this.pictCharView.Name = "pictCharView";
			this.pictCharView.OptimizeDrawingSpeed = false;
			this.pictCharView.PdfDisplayFormField = true;
			this.pictCharView.PdfEnableFileLinks = true;
			this.pictCharView.PdfEnableLinks = true;
			this.pictCharView.PdfShowDialogForPassword = true;
			this.pictCharView.RectBorderColor = System.Drawing.Color.Lime;
			this.pictCharView.RectBorderSize = 1;
			this.pictCharView.RectIsEditable = true;
			this.pictCharView.RegionsAreEditable = true;
			this.pictCharView.ScrollBars = false;
			this.pictCharView.ScrollLargeChange = ((short)(50));
			this.pictCharView.ScrollSmallChange = ((short)(1));
			this.pictCharView.SilentMode = false;
			this.pictCharView.Size = new System.Drawing.Size(368, 112);
			this.pictCharView.TabIndex = 16;
			this.pictCharView.Zoom = 0.001D;
			this.pictCharView.ZoomCenterAtMousePosition = false;
			this.pictCharView.ZoomMode = GdPicture9.ViewerZoomMode.ZoomModeFitToViewer;
			this.pictCharView.ZoomStep = 10;
			// 
			// dockPanelBoxCharacteristics
			// 
			this.dockPanelBoxCharacteristics.Controls.Add(this.controlContainer1);
			this.dockPanelBoxCharacteristics.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom;
			this.dockPanelBoxCharacteristics.ID = new System.Guid("28bcb61b-4119-455c-8530-7476f3c38d77");
			this.dockPanelBoxCharacteristics.Location = new System.Drawing.Point(376, 368);
			this.dockPanelBoxCharacteristics.Name = "dockPanelBoxCharacteristics";
			this.dockPanelBoxCharacteristics.Options.AllowDockAsTabbedDocument = false;
			this.dockPanelBoxCharacteristics.Options.AllowDockFill = false;
			this.dockPanelBoxCharacteristics.Options.AllowDockLeft = false;
			this.dockPanelBoxCharacteristics.Options.AllowDockRight = false;
			this.dockPanelBoxCharacteristics.Options.AllowDockTop = false;
			this.dockPanelBoxCharacteristics.Options.AllowFloating = false;
			this.dockPanelBoxCharacteristics.Options.FloatOnDblClick = false;
			this.dockPanelBoxCharacteristics.Options.ShowAutoHideButton = false;
			this.dockPanelBoxCharacteristics.Options.ShowCloseButton = false;
			this.dockPanelBoxCharacteristics.Options.ShowMaximizeButton = false;
			this.dockPanelBoxCharacteristics.OriginalSize = new System.Drawing.Size(200, 200);
			this.dockPanelBoxCharacteristics.Size = new System.Drawing.Size(727, 200);
			this.dockPanelBoxCharacteristics.Text = lang.AppStrings.txtBoxCharacteristics;
			// 
			// controlContainer1
			// 
			this.controlContainer1.Controls.Add(this.gridBoxCharacteristics);
			this.controlContainer1.Location = new System.Drawing.Point(4, 23);
			this.controlContainer1.Name = "controlContainer1";
			this.controlContainer1.Size = new System.Drawing.Size(719, 173);
			this.controlContainer1.TabIndex = 0;
			// 
			// gridBoxCharacteristics
			// 
			this.gridBoxCharacteristics.DataSource = this.boxCharacteristicsBindingSource;
			this.gridBoxCharacteristics.Dock = System.Windows.Forms.DockStyle.Fill;
			this.gridBoxCharacteristics.Location = new System.Drawing.Point(0, 0);
			this.gridBoxCharacteristics.MainView = this.gridViewBoxCharacteristics;
			this.gridBoxCharacteristics.MenuManager = this.Ribbon;
			this.gridBoxCharacteristics.Name = "gridBoxCharacteristics";
			this.gridBoxCharacteristics.Size = new System.Drawing.Size(719, 173);
			this.gridBoxCharacteristics.TabIndex = 0;
			this.gridBoxCharacteristics.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewBoxCharacteristics});
			// 
			// boxCharacteristicsBindingSource
			// 
			this.boxCharacteristicsBindingSource.DataSource = typeof(TrainableOCR.BoxCharacteristics);
			// 
			// gridViewBoxCharacteristics
			// 
			this.gridViewBoxCharacteristics.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gridColumnValue,
            this.gridColumnLeft,
            this.gridColumnTop,
            this.gridColumnWidth,
            this.gridColumnHeight});
			this.gridViewBoxCharacteristics.GridControl = this.gridBoxCharacteristics;
			this.gridViewBoxCharacteristics.Name = "gridViewBoxCharacteristics";
			this.gridViewBoxCharacteristics.OptionsMenu.EnableColumnMenu = false;
			this.gridViewBoxCharacteristics.OptionsSelection.MultiSelect = true;
			this.gridViewBoxCharacteristics.OptionsView.ShowGroupPanel = false;
			this.gridViewBoxCharacteristics.RowCellStyle += new DevExpress.XtraGrid.Views.Grid.RowCellStyleEventHandler(this.gridViewBoxCharacteristics_RowCellStyle);
			this.gridViewBoxCharacteristics.SelectionChanged += new DevExpress.Data.SelectionChangedEventHandler(this.gridViewBoxCharacteristics_SelectionChanged);
			this.gridViewBoxCharacteristics.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gridViewBoxCharacteristics_KeyDown);
			// 
			// gridColumnValue
			// 
			this.gridColumnValue.AppearanceCell.Options.UseTextOptions = true;
			this.gridColumnValue.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnValue.AppearanceHeader.Options.UseTextOptions = true;
			this.gridColumnValue.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnValue.Caption = lang.AppStrings.txtValue;
			this.gridColumnValue.FieldName = "Value";
			this.gridColumnValue.Name = "gridColumnValue";
			this.gridColumnValue.OptionsColumn.AllowEdit = false;
			this.gridColumnValue.Visible = true;
			this.gridColumnValue.VisibleIndex = 0;
			// 
			// gridColumnLeft
			// 
			this.gridColumnLeft.AppearanceCell.Options.UseTextOptions = true;
			this.gridColumnLeft.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnLeft.AppearanceHeader.Options.UseTextOptions = true;
			this.gridColumnLeft.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnLeft.Caption = "Left";
			this.gridColumnLeft.FieldName = "Left";
			this.gridColumnLeft.Name = "gridColumnLeft";
			this.gridColumnLeft.OptionsColumn.AllowEdit = false;
			this.gridColumnLeft.Visible = true;
			this.gridColumnLeft.VisibleIndex = 1;
			// 
			// gridColumnTop
			// 
			this.gridColumnTop.AppearanceCell.Options.UseTextOptions = true;
			this.gridColumnTop.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnTop.AppearanceHeader.Options.UseTextOptions = true;
			this.gridColumnTop.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnTop.Caption = "Bottom";
			this.gridColumnTop.FieldName = "Top";
			this.gridColumnTop.Name = "gridColumnTop";
			this.gridColumnTop.OptionsColumn.AllowEdit = false;
			this.gridColumnTop.Visible = true;
			this.gridColumnTop.VisibleIndex = 2;
			// 
			// gridColumnWidth
			// 
			this.gridColumnWidth.AppearanceCell.Options.UseTextOptions = true;
			this.gridColumnWidth.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnWidth.AppearanceHeader.Options.UseTextOptions = true;
			this.gridColumnWidth.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnWidth.Caption = "Right";
			this.gridColumnWidth.FieldName = "Right";
			this.gridColumnWidth.Name = "gridColumnWidth";
			this.gridColumnWidth.OptionsColumn.AllowEdit = false;
			this.gridColumnWidth.Visible = true;
			this.gridColumnWidth.VisibleIndex = 3;
			// 
			// gridColumnHeight
			// 
			this.gridColumnHeight.AppearanceCell.Options.UseTextOptions = true;
			this.gridColumnHeight.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnHeight.AppearanceHeader.Options.UseTextOptions = true;
			this.gridColumnHeight.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.gridColumnHeight.Caption = "Top";
			this.gridColumnHeight.FieldName = "Bottom";
			this.gridColumnHeight.Name = "gridColumnHeight";
			this.gridColumnHeight.OptionsColumn.AllowEdit = false;
			this.gridColumnHeight.Visible = true;
			this.gridColumnHeight.VisibleIndex = 4;
			// 
			// boxCharacteristicsBindingSource1
			// 
			this.boxCharacteristicsBindingSource1.DataSource = typeof(TrainableOCR.BoxCharacteristics);
			// 
			// drawingMenu
			// 
			this.drawingMenu.ItemLinks.Add(this.ctxBtnAutoExtract);
			this.drawingMenu.ItemLinks.Add(this.ctxBtnExtract);
			this.drawingMenu.ItemLinks.Add(this.ctxBtnPan);
			this.drawingMenu.ItemLinks.Add(this.ctxZoomMenu);
			this.drawingMenu.Name = "drawingMenu";
			this.drawingMenu.Ribbon = this.Ribbon;
			// 
			// MainRibbonForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(1103, 599);
			this.Controls.Add(this.dockPanelBoxCharacteristics);
			this.Controls.Add(this.dockPanelExtraction);
			this.Controls.Add(this.ribbonStatusBar);
			this.Controls.Add(this.Ribbon);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MinimumSize = new System.Drawing.Size(400, 600);
			this.Name = "MainRibbonForm";
			this.Ribbon = this.Ribbon;
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.StatusBar = this.ribbonStatusBar;
			string title = "SOLIDWORKS Inspection %d – OCR Editor";
			string year = "2026";
			this.Text = title.Replace("%d", year);
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			((System.ComponentModel.ISupportInitialize)(this.Ribbon)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ixAppMenu)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.smallImageIcons)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryIntegerEdit)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryZoomTrackBar)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zoomMenu)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.largeImageIcons)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dockManagerMainForm)).EndInit();
			this.dockPanelInsertSymbol.ResumeLayout(false);
			this.controlContainer2.ResumeLayout(false);
			this.dockPanelExtraction.ResumeLayout(false);
			this.dockPanel1_Container.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.layoutControlBoxEditFields)).EndInit();
			this.layoutControlBoxEditFields.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.textEditValue.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditLeft.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditTop.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditWidth.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditHeight.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlGrpBoxInputFields)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemHeight)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemValue)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemLeftValue)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemTopValue)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemWidthValue)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemInsertSymbol)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItemCharacteristicsLabel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).EndInit();
			this.dockPanelBoxCharacteristics.ResumeLayout(false);
			this.controlContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridBoxCharacteristics)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.boxCharacteristicsBindingSource)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewBoxCharacteristics)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.boxCharacteristicsBindingSource1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.drawingMenu)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion
	}
}
