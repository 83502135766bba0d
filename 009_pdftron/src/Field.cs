using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using pdftron.SDF;

namespace pdftron
{
namespace PDF
{
/// <summary>
/// \brief Forms Data Format (FDF). 
/// Describes a form field.
/// </summary>
/// <remarks>
/// This code is based on FDF Toolkit for PDF 1.7 Reference 3nd edition.
/// </remarks>
public partial class Field : System.IDisposable
{
	/// <summary>
	/// Field flags
	/// </summary>

	public enum Flag{
		/// <summary>
		/// The user may not change the value of the field. Any associated widget annotations will not interact with 
		/// the user; that is, they will not respond to mouse clicks or change their appearance in response to mouse 
		/// motions. This flag is useful for fields whose values are computed or imported from a database.
		/// </summary>
		e_read_only=0,
		/// <summary>
		/// The field must have a value at the time it is exported by a submit-form action.
		/// </summary>
		e_required,
		/// <summary>
		///  The field must not be exported by a submit-form action.
		/// </summary>
		e_no_export,

		/////////////////////////////////////////
		// Btn
		/////////////////////////////////////////
		e_pushbutton_flag,
		/// <summary>
		/// These button flags follow the implicit numbering: read-only is 0, and each flag here is
		/// one more than the one before.
		/// </summary>
		e_radio_flag,
		e_toggle_to_off,
		e_radios_in_unison,

		/////////////////////////////////////////
		// Tx
		/////////////////////////////////////////
		/// <summary>
		/// Text field can contain multiple lines of text(If set, the field can contain multiple lines of text; 
		/// if clear, the field's text is restricted to a single line.)
		/// </summary>
		e_multiline,
		/// <summary>
		/// The field is intended for entering a secure password that should not be echoed visibly to the screen.
		/// Characters typed from the keyboard should instead be echoed in some unreadable form, such as asterisks 
		/// or bullet characters.  When set, text entered in the field is not spell-checked. 
		/// </summary>
		e_password,
		/// <summary>
		/// The text entered in the field represents the pathname of a file whose contents are to be submitted as 
		/// the value of the field. This flag is available with PDF-1.4 or later.
		/// </summary>
		e_file_select,
		/// <summary>
		/// (Text fields only) If set, text entered in the field is not spell-checked. This flag was added in PDF 1.4.
		/// </summary>
		e_no_spellcheck,
		/// <summary>
		/// If set, the field does not scroll (horizontally for single-line fields, vertically for multiple-line fields) to 
		/// accommodate more text than fits within its annotation rectangle. Once the field is full, no further text is accepted.
		/// </summary>
		e_no_scroll,
		/// <summary>
		/// May be set only if the MaxLen entry is present in the text field dictionary.
		/// </summary>
		e_comb,
		/// <summary>
		/// If set, the text entered in the field may be represented as rich text (HTML or a subset thereof) in the 
		/// RV entry of the field dictionary. Shall be ignored if the Ff entry in the form control dictionary's MK 
		/// entry does not include this flag.
		/// </summary>
		e_rich_text,

		///////////////////////////////////
		// Choice
		////////////////////////////////////
		/// <summary>
		/// (Choice fields only) If set, the combo box includes an editable text box as well as a drop-down list; 
		/// if clear, it includes only a drop-down list. 
		/// </summary>
		e_combo,
		/// <summary>
		///  (Choice fields only) If set, the user may edit the text in the drop-down list's text box. This flag shall 
		/// be used only if the combo flag is set.
		/// </summary>
		e_edit,
		/// <summary>
		/// If set, the field's option items shall be sorted alphabetically.
		/// </summary>
		e_sort,


		/////////////////////////////////////////
		/// Ch
		/////////////////////////////////////////
		/// <summary>
		/// (Choice fields only) If set, more than one of the field's option items may be selected simultaneously; 
		/// if clear, at most one item shall be selected.
		/// </summary>
		e_multiselect,
		/// <summary>
		/// If set, any change to the field value shall take effect as soon as the user indicates the change is complete 
		/// (for example, by pressing the Enter key or switching to a different field) rather than when the user makes 
		/// each change. This flag is meaningful only for fields that do not already cause other actions to occur 
		/// when a change to the field is committed. This flag was added in PDF 1.5.
		/// </summary>
		e_commit_on_sel_change
	};

	/// <summary>
	/// Values run from 0 in declaration order, with e_null last at 6.
	/// </summary>
	public enum Type{
		/// <summary>
		/// pushbutton
		/// </summary>
		e_button,
		/// <summary>
		/// check box
		/// </summary>
		e_check,
		/// <summary>
		/// radio
		/// </summary>
		e_radio,
		/// <summary>
		/// text box
		/// </summary>
		e_text,
		/// <summary>
		/// combo
		/// </summary>
		e_choice,
		/// <summary>
		/// signature
		/// </summary>
		e_signature,
		/// <summary>
		/// unspecific,
		/// </summary>
		e_null
	};

	/// <summary>
	/// Values are 0, 1 and 2 in the order left, centered, right.
	/// </summary>
	public enum TextJustification {
		 /// <summary>
		 /// left justified.
		 /// </summary>
		e_left_justified,
		/// <summary>
		/// center justified
		/// </summary>
		e_centered,	
		/// <summary>
		/// right justified.
		/// </summary>
		e_right_justified
	};


	/// <summary>
	/// The field events
	/// </summary>
	public enum EventType 
	{
		/// <summary>
		/// The JavaScript action to be performed when the field's value is changed. 
		/// </summary>
		e_action_trigger_keystroke = 13,
		/// <summary>
		/// The JavaScript action to be performed before the field is formatted to display its value. 
		/// </summary>
		e_action_trigger_format,
		/// <summary>
		/// The JavaScript action to be performed when the field value changes.  
		/// </summary>
		e_action_trigger_validate,
		/// <summary>
		/// The JavaScript action to be performed when the field needs to be recalculated.
		/// </summary>
		e_action_trigger_calculate		
	};

	/// <summary>
	/// Native field that Destroy releases.
	/// </summary>
	internal unsafe nortezo.PDF.Field* mp_imp;
	/// <summary>
	/// Keeps the document alive while the field is in use.
	/// </summary>
	internal object mp_keep_alive;

	private void MarshaledDispose() { Destroy(); }

	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Both branches release through Destroy.
		if (A_0)
		{
			MarshaledDispose();
		}
		else
		{
			Destroy();
		}
	}

	public void Dispose()
	{
		// Suppresses finalization so the field is freed only once.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}


/// <summary> 
/// FieldIterator is used to iterate through all of the fields in a pdftron.PDF.PDFDoc.
/// </summary>
public partial class FieldIterator : System.IDisposable
{
	/// <summary>
	/// Native field iterator that Destroy releases.
	/// </summary>
	internal unsafe WrapFieldIterator* mp_imp;
	/// <summary>
	/// Keeps the document alive while iterating.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>Implements the equality ('==') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>
	/// true if 'l' and 'r' represent the same iterator; false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator == (FieldIterator l, FieldIterator r)
	{ 
		// Uses ReferenceEquals so the null checks do not call this operator again.
		if (object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return true;
		else if (object.ReferenceEquals (l, null) && !object.ReferenceEquals (r, null))
			return false;
		else if (!object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return false;
		// Reached only when both sides are non-null.
		return l.Equals(r); 
	}

	/// <summary>Implements the not equals ('!=') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>
	///	true if 'l' and 'r' do not represent the same iterator;
	/// false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator != (FieldIterator l, FieldIterator r)
	{ 
		// Gives the opposite result of == for every combination of nulls.
		if (object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return false;
		else if (object.ReferenceEquals (l, null) && !object.ReferenceEquals (r, null))
			return true;
		else if (!object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return true;
		return !(l.Equals(r)); 
	}

	private void MarshaledDispose() { Destroy(); }

	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Both branches release through Destroy.
		if (A_0)
		{
			MarshaledDispose();
		}
		else
		{
			Destroy();
		}
	}

	public void Dispose()
	{
		// Suppresses finalization so the iterator is not destroyed twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
}
}
