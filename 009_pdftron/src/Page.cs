using System.Runtime.CompilerServices;
using pdftron.SDF;

namespace pdftron
{
namespace PDF
{
/// <summary>
/// Represents a single page in a PDF document.
/// </summary> 
public partial class Page
{
	/// <summary>
	/// Page trigger events.
	/// </summary>
	public enum EventType 
	{
		/// <summary>
		///  The actions to be taken when the page is opened (as a result of clicking a bookmark or a link annotation, turning 
		/// to it in page order, or otherwise).
		/// </summary>
		e_action_trigger_page_open = 11,
		/// <summary>
		/// The action to be taken when the page is closed (as a result of clicking a bookmark or a link annotation, turning to 
		/// another page, or closing the document).
		/// </summary>
		e_action_trigger_page_close		
	};

	/// <summary>
	/// The different boxes associated with a page.
	/// The "media box" defines the boundaries of the physical medium on which the page is to be printed.
	/// The "crop box" defines the region to which the contents of the page are to be clipped (cropped) when displayed 
	/// or printed. The "bleed box" defines the region to which the contents of the page should be clipped when output in 
	/// a production environment. The "trim box" defines the intended dimensions of the finished page after trimming. 
	/// The "art box" defines the extent of the page's meaningful content (including potential white space) as intended 
	/// by the page's creator. 
	/// </summary>
	public enum Box 
	{ 
		/// <summary>
		/// Member values start at 0 in the order shown; changing the order changes the value passed
		/// for each box.
		/// </summary>
		e_media, 
		e_crop, 
		e_bleed, 
		e_trim, 
		e_art 
	};

	/// <summary>
	/// The number of degrees by which the page should 
	/// be rotated clockwise when displayed or printed. 
	/// </summary>
	public enum Rotate 
	{
		/// <summary>
		/// do not rotate.
		/// </summary>
		e_0,
		/// <summary>
		/// 90 degree rotate.
		/// </summary>
		e_90,
		/// <summary>
		/// 180 degree rotate
		/// </summary>
		e_180,
		/// <summary>
		/// 270 degree rotate
		/// </summary>
		e_270 
	};

	/// <summary>
	/// Page is not disposable; this pointer refers to the page dictionary owned by the document.
	/// </summary>
	internal unsafe nortezo.SDF.Obj* mp_imp;
	/// <summary>
	/// Holds the document owner so the native page dictionary stays valid.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>
	/// Create a Page using a SDF page object.
	/// </summary>
	/// <param name="sdf_page">
	/// Page object to set the PDF page.
	/// </param>
	/// <param name="keep_alive">
	/// object controlling the SDF document. This object will be signaled when
	/// the life-time monitor can return safely.
	/// </param>
	internal unsafe Page(nortezo.SDF.Obj* sdf_page, object keep_alive) { mp_imp = sdf_page; mp_keep_alive = keep_alive; }

	/// <summary>
	/// Create a PDF Page using a SDF page object.
	/// </summary>
	/// <param name="page_dict">
	/// page dictionary of PDF::Page
	/// </param>
	public unsafe Page(SDF.Obj page_dict) { mp_imp = page_dict.mp_imp; mp_keep_alive = page_dict.mp_keep_alive; }
}
}
}
