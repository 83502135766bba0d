/*
 * Holds the settings for PDF translation in the dictionary inherited from OptionsBase: batch size,
 * page selection, source language, XLIFF version and two layout switches. Each getter reads one
 * key and returns a default when the entry is missing or a null object. Each setter overwrites
 * that key and returns this instance for chaining.
 */
namespace pdftron.PDF
{
	public class TransPDFOptions : OptionsBase
	{
		/// <summary>
		/// These integer values are what SetXLIFFVersion writes to the dictionary, and
		/// GetXLIFFVersion casts the stored number straight back to this enum.
		/// </summary>
		public enum XLIFFVersion
		{
			e_xliff_version_1 = 1,
			e_xliff_version_2 = 2
		}

		public TransPDFOptions() : base()
		{
		}

		public int GetBatchSize()
		{
			SDF.Obj value = mDict.FindObj("BatchSize");
			if (value != null && !value.IsNull())
			{
				return (int) value.GetNumber();
			}
			else
			{
				// With no stored value, the batch size is 20; a stored number is cast to int and
				// loses any fraction.
				return 20;
			}
		}

		public TransPDFOptions SetBatchSize(int value)
		{
			mDict.PutNumber("BatchSize", value);
			return this;
		}

		public string GetPages()
		{
			SDF.Obj value = mDict.FindObj("Pages");
			if (value != null && !value.IsNull())
			{
				// Pages are kept as one text value and returned unparsed, or as an empty string
				// when unset.
				return value.GetAsPDFText();
			}
			else
			{
				return "";
			}
		}

		public TransPDFOptions SetPages(string value)
		{
			mDict.PutText("Pages", value);
			return this;
		}

		public bool GetResizeSingleLine()
		{
			SDF.Obj value = mDict.FindObj("ResizeSingleLine");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false;
			}
		}

		public TransPDFOptions SetResizeSingleLine(bool value)
		{
			mDict.PutBool("ResizeSingleLine", value);
			return this;
		}

		public bool GetFlipPageContentsForBiDirectionalTranslations()
		{
			SDF.Obj value = mDict.FindObj("FlipPageContentsForBiDirectionalTranslations");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false;
			}
		}

		public TransPDFOptions SetFlipPageContentsForBiDirectionalTranslations(bool value)
		{
			mDict.PutBool("FlipPageContentsForBiDirectionalTranslations", value);
			return this;
		}

		public string GetSourceLanguage()
		{
			SDF.Obj value = mDict.FindObj("SourceLanguage");
			if (value != null && !value.IsNull())
			{
				return value.GetAsPDFText();
			}
			else
			{
				// The source language defaults to the text "en" when no value is stored.
				return "en";
			}
		}

		public TransPDFOptions SetSourceLanguage(string value)
		{
			mDict.PutText("SourceLanguage", value);
			return this;
		}

		public XLIFFVersion GetXLIFFVersion()
		{
			SDF.Obj value = mDict.FindObj("XLIFFVersion");
			if (value != null && !value.IsNull())
			{
				// The cast does not check the number, so a stored value other than 1 or 2 comes
				// back as an enum value with no name.
				return (XLIFFVersion)value.GetNumber();
			}
			else
			{
				return XLIFFVersion.e_xliff_version_1;
			}
		}

		public TransPDFOptions SetXLIFFVersion(XLIFFVersion value)
		{
			mDict.PutNumber("XLIFFVersion", (int)value);
			return this;
		}
	}
}
